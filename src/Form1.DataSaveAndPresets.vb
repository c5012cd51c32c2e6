' Writes the simulation's results and control settings to CSV files, keeps the plot colours, and
' applies preset configurations when a preset radio button is clicked. DataSave takes a path or
' asks for one through SaveFileDialog1 and remembers it in sfiledatapath. It then either appends
' rows of FExt and UExt values, or rewrites the file with one label/value row per setting,
' including the colours encoded by ColortoString. Clicking a colour key calls ChooseColor, which
' writes into the colour field passed by reference and then calls SetColors and DispAndCalc1.
' Preset Click handlers share the bStartUp flag: each exits if it is set, holds it while
' SetSettingData resets controls and applies one preset, then clears it; DataSave also clears it
' when it ends or fails.
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values written as the U() row of a DATA save. Indices 0 to the particle count minus one are
    ''' read (at most 1000), so the array must hold at least that many entries.
    ''' </summary>
    Dim UExt() As Double
    ''' <summary>
    ''' Values written as the F() row of a DATA save, read over the same index range as UExt.
    ''' </summary>
    Dim FExt() As Double
    ''' <summary>
    ''' Each colour field is written to the settings file as an A|R|G|B string; six of them are
    ''' shown and edited through a label key.
    ''' </summary>
    Dim ColorPicBack As Color
    Dim ColorPicScale As Color
    Dim ColorPicLightScale As Color
    Dim ColorPressureLine As Color
    Dim ColorPotentialLine As Color
    Dim ColorParticleVelocityLine As Color
    Dim ColorDisplacmentLine As Color
    ''' <summary>
    ''' Path of the last save. A later save with no file name opens the dialog preloaded with it.
    ''' </summary>
    Dim sfiledatapath As String
    ''' <summary>
    ''' Written as it stands into the settings row that follows the animation-image checkbox.
    ''' </summary>
    Dim AnimeFileName As String

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

#Region "Data+"
    ''' <summary>
    ''' A type of "DATA" appends a block of values, "SETTING" or "STATUS" rewrites the file with
    ''' every control's state, and any other type writes only the closing row. An empty sFileName
    ''' opens the save dialog; any error in any step jumps to Err1.
    ''' </summary>
    Private Sub DataSave(ByVal type As String, ByVal sFileName As String)
        Dim C As String = ""
        ' The handler covers the whole method, including array reads and file writes, so a failure
        ' shows a message box instead of escaping to the caller.
        On Error GoTo Err1
        Dim i As Integer
        Dim ii As Integer
        If sFileName <> "" Then
            sfiledatapath = sFileName
        Else
            With SaveFileDialog1
                .RestoreDirectory = True
                .OverwritePrompt = True
                .Title = "Save Data As..."
                .Filter = "CSV(*.csv)|*.csv"
                .DefaultExt = "csv"
                .FilterIndex = 1
                ' Starts the dialog on the previous file so repeated saves need only a confirm.
                If sfiledatapath <> "" Then .FileName = sfiledatapath
                .AddExtension = True
                ' Cancel returns before the title or cursor change, so nothing is written.
                If .ShowDialog() <> DialogResult.OK Then Return
                ' LCase lets ".CSV" pass. Any other extension shows the caution and returns
                ' without writing.
                If LCase(System.IO.Path.GetExtension(.FileName)) = ".csv" Then
                    sfiledatapath = .FileName
                Else
                    MsgBox("Can be use CSV only", MsgBoxStyle.OkOnly, "Caution")
                    Return
                End If
                sfiledatapath = .FileName
            End With
            ' Guards against an empty path or the bare filter pattern being taken as a file name.
            If sfiledatapath = "" Or sfiledatapath = "*.csv" Then Exit Sub
        End If
        Me.Text = "FDTD1 (c)Contoso Sound Works " & Shorten(sfiledatapath)
        Cursor = Cursors.WaitCursor
        ' Refresh paints the new title and wait cursor before the string building and file writes,
        ' which run on the UI thread.
        Me.Refresh()
        ' Val reads the leading number and the Integer assignment rounds it, e.g. "250.6" gives
        ' 251. Non-numeric text gives 0, so the loops below add no columns.
        ii = Val(TextBox3.Text)
        ' Caps the columns, e.g. a count of 1500 writes 1000 columns numbered 0000 to 0999.
        If ii > 1000 Then ii = 1000
        ' With ii = 3 the rows read "No=,0000,0001,0002", then "F()=" and "U()=" each followed by
        ' three values with three decimals.
        If type = "DATA" Then
            C = type & "," & sfiledatapath & ", Date=," & VB.Now.ToString & vbCrLf
            C = C & "Total =," & VB.Format(ii, "0") & vbCrLf
            C = C & "No="
            For i = 0 To ii - 1
                C = C & "," & VB.Format(i, "0000")
            Next
            C = C & vbCrLf
            C = C & "F()="
            For i = 0 To ii - 1
                C = C & "," & VB.Format(FExt(i), "0.000")
            Next
            C = C & vbCrLf
            C = C & "U()="
            For i = 0 To ii - 1
                C = C & "," & VB.Format(UExt(i), "0.000")
            Next
            C = C & vbCrLf
            ' Append mode, so each DATA save adds another block below what the file already holds.
            My.Computer.FileSystem.WriteAllText(sfiledatapath, C, True)
        ElseIf type = "SETTING" Or type = "STATUS" Then
            C = type & "," & sfiledatapath & ", Date=," & VB.Now.ToString & vbCrLf
            C = C & "SETTINGs=,Bellow" & vbCrLf
            C = C & "全体分割（粒子数）=," & TextBox3.Text & vbCrLf
            C = C & "音響インピーダンス比=," & TextBox11.Text & vbCrLf
            C = C & "音響インピーダンス変化位置=," & TextBox12.Text & vbCrLf
            C = C & "アニメーション間隔s=," & TextBox7.Text & vbCrLf
            C = C & "マクロ減衰/⊿ｔ=," & TextBox8.Text & vbCrLf
            C = C & "音速分散減衰/⊿t=," & TextBox9.Text & vbCrLf
            C = C & "振動子位置=," & TextBox15.Text & vbCrLf
            C = C & "振動子幅=," & TextBox16.Text & vbCrLf
            C = C & "電圧波形表示スタート=," & TextBox17.Text & vbCrLf
            C = C & "矩形スタート=," & TextBox5.Text & vbCrLf
            C = C & "矩形幅=," & TextBox4.Text & vbCrLf
            C = C & "矩形傾斜=," & TextBox6.Text & vbCrLf
            C = C & "サイン周期=," & TextBox2.Text & vbCrLf
            C = C & "ガウス減衰率=," & TextBox10.Text & vbCrLf
            C = C & "グラフ上下ズレ=," & TextBox13.Text & vbCrLf
            C = C & "Δt/⊿ｘ=," & TextBox1.Text & vbCrLf
            C = C & "自動一旦停止位置=," & TextBox14.Text & vbCrLf
            C = C & "音圧/圧力=,"
            ' Every checkbox and radio button below uses the same pattern: Checked writes ON,
            ' otherwise OFF.
            If CheckBox1.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "粒子速度=,"
            If CheckBox2.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "線黒色=,"
            If CheckBox11.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "変位表示=,"
            If CheckBox16.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "振動子配置=,"
            If CheckBox17.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "音圧反転=,"
            If CheckBox7.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "粒子速度反転=,"
            If CheckBox8.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "左右対称波形=,"
            If CheckBox5.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "右音圧反転 =,"
            If CheckBox6.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "右粒子速度反転 =,"
            If CheckBox3.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "左端自由=,"
            If CheckBox15.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "左端自由自動=,"
            If CheckBox18.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "右端自由=,"
            If CheckBox4.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "グラフ重ねる=,"
            If CheckBox9.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "上下ずれ設定=,"
            If CheckBox12.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "太線=,"
            If CheckBox10.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "自動一旦停止=,"
            If CheckBox13.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf

            C = C & "x1.2 =,"
            If CheckBox14.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "標準設定 =,"
            If RadioButton9.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "正正音の衝突設定 =,"
            If RadioButton10.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "正負音の衝突設定 =,"
            If RadioButton11.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "棒を叩く設定 =,"
            If RadioButton12.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf

            ' RadioButton5, 3 and 4 are the damping choices that SetSettingData resets to
            ' RadioButton5 and that the damping presets switch.
            C = C & "減衰無 =,"
            If RadioButton5.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "マクロ減衰 =,"
            If RadioButton3.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "音速拡散減衰 =,"
            If RadioButton4.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf

            C = C & "台形 =,"
            If RadioButton1.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "スクエア =,"
            If RadioButton8.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "サイン =,"
            If RadioButton2.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "ガウスサイン =,"
            If RadioButton6.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "外部データ =,"
            If RadioButton7.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "受信１ =,"
            If RadioButton13.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "受信２ =,"
            If RadioButton14.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "片持ち棒 =,"
            If RadioButton15.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "受信３ =,"
            If RadioButton18.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf

            C = C & "波形平均化=,"
            If CheckBox19.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "イメージ=,"
            If CheckBox20.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            ' This label repeats the one written for RadioButton3, so labels alone don't identify
            ' a row uniquely.
            C = C & "マクロ減衰 =,"
            If RadioButton19.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "音速分散減衰 =,"
            If RadioButton20.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "イメージX拡大率=," & TextBox18.Text & vbCrLf
            C = C & "バネを縮めて放す =,"
            If RadioButton21.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "マーカ=,"
            If CheckBox21.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "マーカ位置=," & TextBox19.Text & vbCrLf
            C = C & "杭を打つ=,"
            If RadioButton22.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "イメージY径=," & TextBox20.Text & vbCrLf
            C = C & "バネを打つ=,"
            If RadioButton23.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "マーカ2位置=," & TextBox21.Text & vbCrLf
            C = C & "マーカ1コメント=," & TextBox22.Text & vbCrLf
            C = C & "マーカ1コメントONOFF=,"
            If CheckBox22.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "マーカ2コメント=," & TextBox23.Text & vbCrLf
            C = C & "バースト=,"
            If RadioButton17.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "ステップ数=," & TextBox25.Text & vbCrLf
            C = C & "COS=,"
            If RadioButton24.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "右高拡大率=," & TextBox26.Text & vbCrLf
            ' This label is written again two rows down, once for CheckBox24's state and once for
            ' TextBox27's text.
            C = C & "時刻文字位置=,"
            If CheckBox24.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "時刻文字位置=," & TextBox27.Text & vbCrLf

            C = C & "アニメ用画像保存=,"
            If CheckBox25.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "アニメディレクトリ=," & AnimeFileName & vbCrLf
            C = C & "総圧表示=,"
            If CheckBox28.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "総圧時間軸幅=," & TextBox28.Text & vbCrLf
            C = C & "拡散減衰拡大=,"
            If CheckBox27.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "生データ保存=,"
            If CheckBox26.Checked Then C = C & "ON" & vbCrLf Else C = C & "OFF" & vbCrLf
            C = C & "圧力粒子速度感度=," & TextBox29.Text & vbCrLf
            C = C & "変位表示拡大=," & TextBox30.Text & vbCrLf
            ' Numbered rows with empty values. Str puts a leading space before a positive number,
            ' so each row reads " 81: , ".
            For i = 81 To 100
                C = C & Str(i) & ": , " & vbCrLf
            Next
            ' Each colour row holds a 15-character A|R|G|B string that StringToColor can read
            ' back, e.g. opaque white is "255|255|255|255".
            C = C & "ColorPicBack=," & ColortoString(ColorPicBack) & vbCrLf
            C = C & "ColorPicScale=," & ColortoString(ColorPicScale) & vbCrLf
            C = C & "ColorPicLightScale=," & ColortoString(ColorPicLightScale) & vbCrLf
            C = C & "ColorPressureLine=," & ColortoString(ColorPressureLine) & vbCrLf
            C = C & "ColorPotentialLine=," & ColortoString(ColorPotentialLine) & vbCrLf
            C = C & "ColorParticleVelocityLine=," & ColortoString(ColorParticleVelocityLine) & vbCrLf
            C = C & "ColorDisplacmentLine=," & ColortoString(ColorDisplacmentLine) & vbCrLf
            For i = 108 To 120
                C = C & Str(i) & ": , " & vbCrLf
            Next
            ' The comment is added only when non-empty, wrapped between two marker strings. Its
            ' text goes in as typed, commas and line breaks included.
            If TextBox24.Text <> "" Then C = C & "#-#Comment#-#" & TextBox24.Text & "#-#Comment#-#" & vbCrLf
            ' False overwrites the file, so a settings save replaces whatever the file held, data
            ' blocks included.
            My.Computer.FileSystem.WriteAllText(sfiledatapath, C, False)
        End If
        ' The closing row is appended after every branch, including a type that matched neither
        ' branch.
        My.Computer.FileSystem.WriteAllText(sfiledatapath, "LastData,(R)Contoso Sound Works 2019/7/7", True)
        Cursor = Cursors.Default
        ' bStartUp is cleared both here and in Err1, so a save also releases the guard the preset
        ' handlers test.
        bStartUp = False
        Return
Err1:
        ' Builds the message from the error's number, source and description.
        If Err.Number <> 0 Then
            C = "Error # " & Str(Err.Number) & " was generated by " _
      & Err.Source & vbCrLf & Err.Description
            MsgBox(C, MsgBoxStyle.Information, "Error")
        End If
        Cursor = Cursors.Default
        bStartUp = False
    End Sub
    ''' <summary>
    ''' Each channel is padded to three digits, giving a fixed 15-character string, e.g.
    ''' Color.FromArgb(255, 0, 128, 64) gives "255|000|128|064".
    ''' </summary>
    Function ColortoString(ByVal C As Color) As String
        Return Format(C.A, "000") & "|" & Format(C.R, "000") & "|" & Format(C.G, "000") & "|" & Format(C.B, "000")
    End Function
    ''' <summary>
    ''' Produces the same string as the function overload but returns it through the ByRef
    ''' parameter.
    ''' </summary>
    Sub ColortoString(ByVal C As Color, ByRef s As String)
        s = Format(C.A, "000") & "|" & Format(C.R, "000") & "|" & Format(C.G, "000") & "|" & Format(C.B, "000")
    End Sub
    ''' <summary>
    ''' Reads fixed positions 1, 5, 9 and 13, so it expects exactly the layout ColortoString writes
    ''' and does not check the separators. For example, "255|000|128|064" gives a=255, r=0, g=128,
    ''' b=64. A three-digit number above 255 does not fit a Byte and raises an overflow error.
    ''' </summary>
    Sub StringToColor(ByVal s As String, ByRef C As Color)
        Dim a, r, g, b As Byte
        a = Val(Mid$(s, 1, 3))
        r = Val(Mid$(s, 5, 3))
        g = Val(Mid$(s, 9, 3))
        b = Val(Mid$(s, 13, 3))
        C = Color.FromArgb(a, r, g, b)
    End Sub

    ''' <summary>
    ''' Shows the colour variables on their keys and on the picture background.
    ''' </summary>
    Private Sub SetColors()
        Label10.BackColor = ColorPressureLine
        Label11.BackColor = ColorParticleVelocityLine
        Label12.BackColor = ColorDisplacmentLine
        Label13.BackColor = ColorPotentialLine
        Label15.BackColor = ColorPicBack
        Label18.BackColor = ColorPicScale
        ' The plot background uses the same field as Label15's key, so both change together.
        PictureBox1.BackColor = ColorPicBack
    End Sub

    ''' <summary>
    ''' Each key handler passes its own colour field by reference, so ChooseColor's result lands
    ''' directly in that field. The new colour reaches a file only on the next settings save.
    ''' </summary>
    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        ChooseColor(ColorPressureLine)
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        ChooseColor(ColorParticleVelocityLine)
    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click
        ChooseColor(ColorDisplacmentLine)
    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click
        ChooseColor(ColorPotentialLine)
    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        ChooseColor(ColorPicBack)
    End Sub

    Private Sub Label18_Click(sender As Object, e As EventArgs) Handles Label18.Click
        ChooseColor(ColorPicScale)
    End Sub

    ''' <summary>
    ''' Opens ColorDialog1 on a colour key's colour; OK stores the choice, shows it and redraws.
    ''' </summary>
    Private Sub ChooseColor(ByRef C As Color)
        ' The dialog opens on the current colour. Cancel leaves the field and the display
        ' untouched and skips the redraw.
        ColorDialog1.Color = C
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            C = ColorDialog1.Color
            ' SetColors runs before DispAndCalc1, so the keys and background are updated before
            ' the redraw.
            SetColors()
            DispAndCalc1()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Every preset Click handler follows this pattern. Because the flag is tested first, a click
    ''' that arrives while bStartUp is set changes nothing.
    ''' </summary>
    Private Sub RadioButton9_Click(sender As Object, e As EventArgs) Handles RadioButton9.Click
        If bStartUp = True Then Exit Sub
        ' bStopExit is set on every preset click, before any control changes.
        bStopExit = True
        ' Holding bStartUp while controls are changed makes the other handlers that test it skip
        ' their work.
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged

    End Sub

    ''' <summary>
    ''' RadioButton25 and RadioButton16 have presets in SetSettingData but no row in DataSave, so
    ''' choosing them is not recorded in a settings file.
    ''' </summary>
    Private Sub RadioButton25_Click(sender As Object, e As EventArgs) Handles RadioButton25.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton10_Click(sender As Object, e As EventArgs) Handles RadioButton10.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged

    End Sub

    Private Sub RadioButton11_Click(sender As Object, e As EventArgs) Handles RadioButton11.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton11.CheckedChanged

    End Sub

    Private Sub RadioButton12_Click(sender As Object, e As EventArgs) Handles RadioButton12.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton12_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton12.CheckedChanged

    End Sub

    Private Sub RadioButton13_Click(sender As Object, e As EventArgs) Handles RadioButton13.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False

    End Sub

    Private Sub RadioButton13_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton13.CheckedChanged

    End Sub

    Private Sub RadioButton14_Click(sender As Object, e As EventArgs) Handles RadioButton14.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton14_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton14.CheckedChanged

    End Sub

    Private Sub RadioButton15_Click(sender As Object, e As EventArgs) Handles RadioButton15.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged

    End Sub

    Private Sub RadioButton16_Click(sender As Object, e As EventArgs) Handles RadioButton16.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton16_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton16.CheckedChanged

    End Sub

    Private Sub RadioButton18_Click(sender As Object, e As EventArgs) Handles RadioButton18.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton18_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton18.CheckedChanged

    End Sub

    Private Sub RadioButton19_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton19.CheckedChanged

    End Sub

    Private Sub RadioButton19_Click(sender As Object, e As EventArgs) Handles RadioButton19.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton20_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton20.CheckedChanged

    End Sub

    Private Sub RadioButton20_Click(sender As Object, e As EventArgs) Handles RadioButton20.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton21_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton21.CheckedChanged

    End Sub

    Private Sub RadioButton21_Click(sender As Object, e As EventArgs) Handles RadioButton21.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton22_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton22.CheckedChanged

    End Sub

    Private Sub RadioButton22_Click(sender As Object, e As EventArgs) Handles RadioButton22.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    Private Sub RadioButton23_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton23.CheckedChanged

    End Sub

    Private Sub RadioButton23_Click(sender As Object, e As EventArgs) Handles RadioButton23.Click
        If bStartUp = True Then Exit Sub
        bStopExit = True
        bStartUp = True
        SetSettingData()
        bStartUp = False
    End Sub

    ''' <summary>
    ''' Puts back the Standard values of every control a preset changes, applies the row of the
    ''' checked preset, then redraws once.
    ''' </summary>
    Private Sub SetSettingData()
        ' The defaults are restored first so nothing carries over from the previous preset. For
        ' example, moving from RadioButton12 to RadioButton13 clears CheckBox15, 4 and 16 and
        ' returns TextBox5 to "20".
        CheckBox1.Checked = True
        CheckBox2.Checked = True
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox15.Checked = False
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False
        CheckBox20.Checked = False
        CheckBox21.Checked = False
        CheckBox22.Checked = False
        CheckBox28.Checked = False
        ' Resets the waveform choice to RadioButton1 and the damping choice to RadioButton5; only
        ' RadioButton18, 19 and 20 change them afterwards.
        RadioButton1.Checked = True
        RadioButton5.Checked = True
        TextBox5.Text = "20"
        TextBox11.Text = "1"

        ' The ElseIf chain applies only the first checked preset in this order. RadioButton9
        ' matches no branch, so it keeps the defaults set above.
        If RadioButton10.Checked Then       '正正音の衝突設定
            CheckBox5.Checked = True
            CheckBox3.Checked = True
        ElseIf RadioButton11.Checked Then   '正負音の衝突設定
            CheckBox5.Checked = True
            CheckBox6.Checked = True
        ElseIf RadioButton12.Checked Then   '棒を叩く設定
            ' Hits on a bar and on a pile (RadioButton12, 22) and on a spring (RadioButton23) all
            ' turn off CheckBox1 and set TextBox5 to "0"; only then do they diverge.
            CheckBox1.Checked = False
            TextBox5.Text = "0"
            CheckBox15.Checked = True
            CheckBox4.Checked = True
            CheckBox16.Checked = True
        ElseIf RadioButton13.Checked Then   '受信１
            CheckBox17.Checked = True
        ElseIf RadioButton14.Checked Then   '受信２
            CheckBox17.Checked = True
            CheckBox4.Checked = True
        ElseIf RadioButton18.Checked Then   '受信３
            CheckBox17.Checked = True
            RadioButton6.Checked = True
        ElseIf RadioButton15.Checked Then   '片持ち棒
            CheckBox1.Checked = False
            CheckBox4.Checked = True
            CheckBox20.Checked = True
        ElseIf RadioButton16.Checked Then
            TextBox11.Text = "2"
        ElseIf RadioButton19.Checked Then   'マクロ減衰
            RadioButton3.Checked = True
        ElseIf RadioButton20.Checked Then   '音速分散減衰
            RadioButton4.Checked = True
        ElseIf RadioButton21.Checked Then   'バネを縮めて放す
            CheckBox2.Checked = False
            CheckBox20.Checked = True
            CheckBox21.Checked = True
        ElseIf RadioButton22.Checked Then   '杭を打つ
            CheckBox1.Checked = False
            TextBox5.Text = "0"
            CheckBox28.Checked = True
        ElseIf RadioButton23.Checked Then   'バネを打つ
            CheckBox1.Checked = False
            TextBox5.Text = "0"
            CheckBox20.Checked = True
            CheckBox21.Checked = True
            CheckBox22.Checked = True
        ElseIf RadioButton25.Checked Then
            CheckBox18.Checked = True
        End If
        ' The handlers are held off while a preset is set, so the marker box follows the image
        ' box here.
        CheckBox21.Enabled = CheckBox20.Checked
        ' A single redraw runs after every control change, rather than one per change.
        DispAndCalc1()
    End Sub
End Class
