' Loads a wave-form CSV or a settings file into the form and drives a few toolbar buttons.
' DataOpen takes a path from the caller or an open-file dialog and reads the whole file as text.
' It checks the file's first four characters against the requested type and then parses by
' searching for text markers. Wave data fills FExt and UExt. Settings data is split into a para
' array and copied into text boxes, check boxes, radio buttons, colours and the comment box.
' bStartUp is True while the controls are being filled and is cleared on every exit, and the save
' and open buttons do nothing while it is set.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '////////////////////////////////////////////////////////////////////////////
    ' Data File Open
    '////////////////////////////////////////////////////////////////////////////
    ' Data File Open
    Private Sub DataOpen(type As String, sFileName As String)
        ' Any run-time error below jumps to ErrHandle, which reports it and restores the cursor
        ' and bStartUp. One example is a missing delimiter: InStr returns 0, so a Mid length
        ' becomes -1.
        On Error GoTo ErrHandle
        Dim i As Integer
        Dim Sdata As String
        Dim Sval As String
        Dim para() As String
        Dim para1() As String

        ' A path given by the caller skips the dialog and the .csv extension check, and replaces
        ' sfiledatapath directly.
        If sFileName <> "" Then
            sfiledatapath = sFileName
        Else

            ' Creating an instance
            Dim objOpenFileDialog As New OpenFileDialog
            ' Set Properties

            objOpenFileDialog.CheckFileExists = True
            objOpenFileDialog.RestoreDirectory = True

            ' For SETTING the dialog opens on the last used path when there is one, so repeated
            ' opens return to the same file. DATA always starts from "*.csv".
            If type = "SETTING" Then
                objOpenFileDialog.Title = "SETTING Data Open"
                objOpenFileDialog.Filter = "CSV(*.csv)Then|*.csv"
                objOpenFileDialog.FilterIndex = 1
                objOpenFileDialog.DefaultExt = "csv"
                objOpenFileDialog.AddExtension = True
                If sfiledatapath <> "" Then
                    objOpenFileDialog.FileName = sfiledatapath
                Else
                    objOpenFileDialog.FileName = "*.csv"
                End If
            End If

            If type = "DATA" Then
                objOpenFileDialog.Title = "Wave Data Open"
                objOpenFileDialog.Filter = "CSV(*.csv)|*.csv"
                objOpenFileDialog.FilterIndex = 1
                objOpenFileDialog.DefaultExt = "csv"
                objOpenFileDialog.AddExtension = True
                objOpenFileDialog.FileName = "*.csv"
            End If


            ' Show Dialog

            If objOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The extension is lower-cased before the comparison, so a file ending in ".CSV"
                ' is accepted too.
                If LCase(System.IO.Path.GetExtension(objOpenFileDialog.FileName)) = ".csv" Then
                    sfiledatapath = objOpenFileDialog.FileName
                Else
                    MsgBox("Please Select data file", , "Caution")
                    Exit Sub
                End If
            Else
                ' Cancelling leaves sfiledatapath and the form unchanged.
                Exit Sub
            End If
        End If


        If sfiledatapath = "" Then Exit Sub

        ' Both arrays hold indexes 0 to 130. The settings loop fills 0 to 119, and the colour
        ' slots read up to 107.
        ReDim para1(130)
        ReDim para(130)

        ' DATA and SETTING are read with ReadAllText's default encoding detection. Any other type,
        ' such as STATUS, is read as ASCII.
        If type = "DATA" Or type = "SETTING" Then
            Sdata = My.Computer.FileSystem.ReadAllText(sfiledatapath)
        Else ' set Standard format
            Sdata = My.Computer.FileSystem.ReadAllText(sfiledatapath, System.Text.Encoding.ASCII)
        End If


        ' The wait cursor is reset both at the normal exit and in ErrHandle.
        Cursor = Cursors.WaitCursor

        If type = "DATA" Then
            ' wave form data
            If Mid(Sdata, 1, 4) <> "DATA" Then
                ' When the tag check fails, only a message is shown, in Japanese or English
                ' depending on CltInfoTxt, and the arrays keep their previous contents.
                If CltInfoTxt = "ja" Then
                    MsgBox("波形データではありません", , "注意")
                Else
                    MsgBox("Not Wave Form Data", , "Caution")
                End If
            Else

                Me.Text = "FDTD1 (c)Contoso Inc. " & Shorten(sfiledatapath)
                ' Clears 1000 elements of each array starting at index 1, so slots beyond this
                ' file's count do not keep values from an earlier load.
                Array.Clear(FExt, 1, 1000)
                Array.Clear(UExt, 1, 1000)

                ' Skips the 8 characters of "Total =," and takes the text up to the next CR as the
                ' count. For example, "Total =,201" followed by CRLF gives Total_strage = 201,
                ' since Val stops at the first non-numeric character.
                Sdata = Mid(Sdata, InStr(Sdata, "Total =,") + 8)
                Sval = Mid(Sdata, 1, InStr(Sdata, vbCr) - 1)
                Dim Total_strage As Integer = Val(Sval)

                ' After "F()=," (5 characters), the first Total_strage - 1 values end in commas.
                ' With 201 values, the loop fills FExt(0) to FExt(199) and the CRLF-terminated
                ' last value goes to FExt(200).
                Sdata = Mid(Sdata, InStr(Sdata, "F()=,") + 5)
                For i = 0 To Total_strage - 2
                    Sval = Mid(Sdata, 1, InStr(Sdata, ",") - 1)
                    FExt(i) = Val(Sval)
                    Sdata = Mid(Sdata, InStr(Sdata, ",") + 1)
                Next

                Sval = Mid(Sdata, 1, InStr(Sdata, vbCrLf) - 1)
                FExt(Total_strage - 1) = Val(Sval)
                ' Moves past the line feed so that the search for "U()=," starts on the following
                ' line.
                Sdata = Mid(Sdata, InStr(Sdata, vbLf) + 1)

                ' The U line is parsed the same way as the F line: comma-terminated values first,
                ' then a final value ending in CRLF.
                Sdata = Mid(Sdata, InStr(Sdata, "U()=,") + 5)
                For i = 0 To Total_strage - 2
                    Sval = Mid(Sdata, 1, InStr(Sdata, ",") - 1)
                    UExt(i) = Val(Sval)
                    Sdata = Mid(Sdata, InStr(Sdata, ",") + 1)
                Next

                Sval = Mid(Sdata, 1, InStr(Sdata, vbCrLf) - 1)
                UExt(Total_strage - 1) = Val(Sval)
                Sdata = Mid(Sdata, InStr(Sdata, vbLf) + 1)

                ' Raises the count in TextBox3 when it is smaller than the loaded count. For
                ' example, a count of 201 with TextBox3 at "100" becomes " 200", because Str puts
                ' a leading space before positive numbers.
                If Val(TextBox3.Text) < Total_strage Then TextBox3.Text = Str(Total_strage - 1)
            End If

        ElseIf type = "SETTING" Or type = "STATUS" Then
            ' Compares four characters of the file with four of the type, "SETT" or "STAT", so a
            ' STATUS load needs a file that begins with STAT.
            If Mid(Sdata, 1, 4) <> Mid(type, 1, 4) Then
                If CltInfoTxt = "ja" Then
                    MsgBox("設定データではありません", , "注意")
                Else
                    MsgBox("No Setting Data", , "Caution")
                End If
            Else

                Me.Text = "FDTD1 (c)Contoso Inc. " & Shorten(sfiledatapath)
                ' Parsing starts at the "SETTINGs=" line. On each of the next 120 lines, para1(i)
                ' gets the text before the first comma and para(i) gets the rest of the line.
                ' para(0) is therefore the value on the SETTINGs= line itself.
                Sdata = Mid(Sdata, InStr(Sdata, ("SETTINGs=")))
                For i = 0 To 119
                    para1(i) = Mid(Sdata, 1, InStr(Sdata, ",") - 1)
                    Sdata = Mid(Sdata, InStr(Sdata, ",") + 1)
                    ' With a CRLF 2 to 49 characters ahead, the value runs up to it. Otherwise it
                    ' runs up to the next CR. An empty value, where the CRLF comes right after the
                    ' comma, gives InStr - 1 = 0 and so an empty string.
                    If InStr(Sdata, vbCrLf) > 1 And InStr(Sdata, vbCrLf) < 50 Then   ' comment field is last
                        para(i) = Strings.Left(Sdata, InStr(Sdata, vbCrLf) - 1)
                    Else
                        para(i) = Strings.Left(Sdata, InStr(Sdata, vbCr) - 1)
                    End If
                    ' Cutting just past the CR leaves the next line starting with its LF. That LF
                    ' ends up in the next para1 label, not in para, because para is taken after
                    ' the comma.
                    Sdata = Mid(Sdata, InStr(Sdata, vbCrLf) + 1)
                Next

                ' The button handlers below test this flag and do nothing while the controls are
                ' being filled.
                bStartUp = True

                ' Each index is a fixed line position counted from the SETTINGs= line, so
                ' inserting a line in the file shifts every later field.
                TextBox3.Text = para(1) 'NX
                TextBox11.Text = para(2) 'DX
                TextBox12.Text = para(3)  'C1
                TextBox7.Text = para(4) 'X1
                TextBox8.Text = para(5) 'X2
                TextBox9.Text = para(6) 'X3
                TextBox15.Text = para(7) 'Y1
                TextBox16.Text = para(8) 'Y2
                TextBox17.Text = para(9) 'Y3

                TextBox5.Text = para(10) 'Temp
                TextBox4.Text = para(11) 'Press
                TextBox6.Text = para(12) 'Den0
                TextBox2.Text = para(13) 'Den1
                TextBox10.Text = para(14) 'Beta1
                TextBox13.Text = para(15) 'D
                TextBox1.Text = para(16) 'Rat1
                TextBox14.Text = para(17) 'Max pressure

                ' Only the exact text "ON" checks a box. Anything else, including "on" or an empty
                ' field, clears it.
                If para(18) = "ON" Then CheckBox1.Checked = True Else CheckBox1.Checked = False  ' step back
                If para(19) = "ON" Then CheckBox2.Checked = True Else CheckBox2.Checked = False  ' prev step
                If para(20) = "ON" Then CheckBox11.Checked = True Else CheckBox11.Checked = False  ' VScale
                If para(21) = "ON" Then CheckBox16.Checked = True Else CheckBox16.Checked = False  ' Few color reverse
                If para(22) = "ON" Then CheckBox17.Checked = True Else CheckBox17.Checked = False  ' level scale

                If para(23) = "ON" Then CheckBox7.Checked = True Else CheckBox7.Checked = False  ' pressure
                If para(24) = "ON" Then CheckBox8.Checked = True Else CheckBox8.Checked = False  ' pressure(Log)
                If para(25) = "ON" Then CheckBox5.Checked = True Else CheckBox5.Checked = False  ' density 
                If para(26) = "ON" Then CheckBox6.Checked = True Else CheckBox6.Checked = False  ' density(Log)
                If para(27) = "ON" Then CheckBox3.Checked = True Else CheckBox3.Checked = False  ' paricle vel 
                If para(28) = "ON" Then CheckBox15.Checked = True Else CheckBox15.Checked = False  ' displacement
                If para(29) = "ON" Then CheckBox18.Checked = True Else CheckBox18.Checked = False  ' temp
                If para(30) = "ON" Then CheckBox4.Checked = True Else CheckBox4.Checked = False  ' energy
                If para(31) = "ON" Then CheckBox9.Checked = True Else CheckBox9.Checked = False  ' Scale Fixed
                If para(32) = "ON" Then CheckBox12.Checked = True Else CheckBox12.Checked = False  ' Common position set
                If para(33) = "ON" Then CheckBox10.Checked = True Else CheckBox10.Checked = False  ' P value
                If para(34) = "ON" Then CheckBox13.Checked = True Else CheckBox13.Checked = False  ' Contour
                If para(35) = "ON" Then CheckBox14.Checked = True Else CheckBox14.Checked = False  ' Contour

                ' Source Type
                If para(36) <> " " Then
                    ' A field that is a single space leaves the control as it is. Radio buttons in
                    ' the same container uncheck each other when one becomes checked, so the order
                    ' of these assignments decides which one stays selected.
                    If para(36) = "ON" Then RadioButton9.Checked = True Else RadioButton9.Checked = False
                End If

                If para(37) <> " " Then
                    If para(37) = "ON" Then RadioButton10.Checked = True Else RadioButton10.Checked = False
                End If

                If para(38) <> " " Then
                    If para(38) = "ON" Then RadioButton11.Checked = True Else RadioButton11.Checked = False
                End If

                If para(39) <> " " Then
                    If para(39) = "ON" Then RadioButton12.Checked = True Else RadioButton12.Checked = False
                End If

                If para(40) <> " " Then
                    If para(40) = "ON" Then RadioButton5.Checked = True Else RadioButton5.Checked = False
                End If

                If para(41) <> " " Then
                    If para(41) = "ON" Then RadioButton3.Checked = True Else RadioButton3.Checked = False
                End If

                If para(42) <> " " Then
                    If para(42) = "ON" Then RadioButton4.Checked = True Else RadioButton4.Checked = False
                End If

                If para(43) <> " " Then
                    If para(43) = "ON" Then RadioButton1.Checked = True Else RadioButton1.Checked = False
                End If

                If para(44) <> " " Then
                    If para(44) = "ON" Then RadioButton8.Checked = True Else RadioButton8.Checked = False
                End If

                If para(45) <> " " Then
                    If para(45) = "ON" Then RadioButton2.Checked = True Else RadioButton2.Checked = False
                End If

                If para(46) <> " " Then
                    If para(46) = "ON" Then RadioButton6.Checked = True Else RadioButton6.Checked = False
                End If

                If para(47) <> " " Then
                    If para(47) = "ON" Then RadioButton7.Checked = True Else RadioButton7.Checked = False
                End If

                ' Measurement
                If para(48) <> " " Then
                    If para(48) = "ON" Then RadioButton13.Checked = True Else RadioButton13.Checked = False
                End If

                If para(49) <> " " Then
                    If para(49) = "ON" Then RadioButton14.Checked = True Else RadioButton14.Checked = False
                End If

                ' Refrection
                If para(50) <> " " Then
                    If para(50) = "ON" Then RadioButton15.Checked = True Else RadioButton15.Checked = False
                End If

                If para(51) <> " " Then
                    If para(51) = "ON" Then RadioButton18.Checked = True Else RadioButton18.Checked = False
                End If

                ' Diffraction
                If para(52) <> " " Then
                    If para(52) = "ON" Then CheckBox19.Checked = True Else CheckBox19.Checked = False
                End If

                ' Diffraction angle
                If para(53) <> " " Then
                    If para(53) = "ON" Then CheckBox20.Checked = True Else CheckBox20.Checked = False
                End If

                ' Medium
                If para(54) <> " " Then
                    If para(54) = "ON" Then RadioButton19.Checked = True Else RadioButton19.Checked = False
                End If

                If para(55) <> " " Then
                    If para(55) = "ON" Then RadioButton20.Checked = True Else RadioButton20.Checked = False
                End If

                ' tone
                If para(56) <> " " Then TextBox18.Text = para(56)
                If para(57) <> " " Then
                    If para(57) = "ON" Then RadioButton21.Checked = True Else RadioButton21.Checked = False
                End If

                If para(58) <> " " Then
                    If para(58) = "ON" Then CheckBox21.Checked = True Else CheckBox21.Checked = False
                End If

                ' Gaussian
                If para(59) <> " " Then TextBox19.Text = para(59)
                If para(60) <> " " Then
                    If para(60) = "ON" Then RadioButton22.Checked = True Else RadioButton22.Checked = False
                End If

                ' Text fields follow the same rule: only a single space is skipped, so an empty
                ' field clears the box.
                If para(61) <> " " Then TextBox20.Text = para(61)

                ' ban-gaussian
                If para(62) <> " " Then
                    If para(62) = "ON" Then RadioButton23.Checked = True Else RadioButton23.Checked = False
                End If

                If para(63) <> " " Then TextBox21.Text = para(63)
                If para(64) <> " " Then TextBox22.Text = para(64)
                If para(65) <> " " Then
                    If para(65) = "ON" Then CheckBox22.Checked = True Else CheckBox22.Checked = False
                End If

                If para(66) <> " " Then TextBox23.Text = para(66)
                ' ESWL Spherical wave
                If para(67) <> " " Then
                    If para(67) = "ON" Then RadioButton17.Checked = True Else RadioButton17.Checked = False
                End If

                If para(68) <> " " Then TextBox25.Text = para(68)
                ' ESWL Spherical wave (periodic)
                If para(69) <> " " Then
                    If para(69) = "ON" Then RadioButton24.Checked = True Else RadioButton24.Checked = False
                End If

                If para(70) <> " " Then TextBox26.Text = para(70)
                ' ESWL-Long wave (periodic)
                If para(71) <> " " Then
                    If para(71) = "ON" Then CheckBox24.Checked = True Else CheckBox24.Checked = False
                End If

                If para(72) <> " " Then TextBox27.Text = para(72)
                If para(73) <> " " Then
                    If para(73) = "ON" Then CheckBox25.Checked = True Else CheckBox25.Checked = False
                End If

                ' AnimeFileName is taken as stored, with no further checks.
                If para(74) <> " " Then AnimeFileName = para(74)

                ' Animation
                If para(75) <> " " Then
                    If para(75) = "ON" Then CheckBox28.Checked = True Else CheckBox28.Checked = False
                End If

                If para(76) <> " " Then TextBox28.Text = para(76)

                ' Colormap
                If para(77) <> " " Then
                    If para(77) = "ON" Then CheckBox27.Checked = True Else CheckBox27.Checked = False
                End If

                ' Grid
                If para(78) <> " " Then
                    If para(78) = "ON" Then CheckBox26.Checked = True Else CheckBox26.Checked = False
                End If

                ' X direction slice plane
                If para(79) <> " " Then TextBox29.Text = para(79)

                ' Y direction slice plane
                If para(80) <> " " Then TextBox30.Text = para(80)

                ' Color
                StringToColor(para(101), ColorPicBack)
                ' Colour slots 101 to 107 go to StringToColor without the single-space check, and
                ' SetColors runs only after all seven have been read.
                StringToColor(para(102), ColorPicScale)
                StringToColor(para(103), ColorPicLightScale)
                StringToColor(para(104), ColorPressureLine)
                StringToColor(para(105), ColorPotentialLine)
                StringToColor(para(106), ColorParticleVelocityLine)
                StringToColor(para(107), ColorDisplacmentLine)

                SetColors()

                ' comment filed

                If InStr(Sdata, "#-#Comment") > 0 Then

                    Dim comment As String
                    ' The comment is the text after "ment#-#" (7 characters) and before the next
                    ' "#-#Comm". For example, "#-#Comment#-#abc#-#Comment" yields "abc". Only the
                    ' text left after the 120 parsed lines is searched.
                    comment = Mid(Sdata, InStr(Sdata, "ment#-#") + 7)
                    comment = Mid(comment, 1, InStr(comment, "#-#Comm") - 1)
                    TextBox24.Text = comment
                    ' Top 270 shows the box and -1000 hides it. Button8 toggles it using the same
                    ' two values.
                    TextBox24.Top = 270
                Else
                    ' With no comment markers the box is hidden, but its previous text is not
                    ' cleared.
                    TextBox24.Top = -1000
                End If
            End If

        End If


        ' On a normal exit bStartUp is cleared, so the buttons work again.
        Cursor = Cursors.Default
        bStartUp = False
        Exit Sub


ErrHandle:
        ' Builds the message from the error number, its source and its description.
        If Err.Number <> 0 Then
            Sdata = "Error # " & Str(Err.Number) & " was generated by " _
             & Err.Source & vbCrLf & Err.Description
            MsgBox(Sdata, MsgBoxStyle.Information, "Error")
        End If

        ' The error path also restores the cursor and clears bStartUp, so a failed load does not
        ' leave the save and open buttons blocked.
        Cursor = Cursors.Default
        bStartUp = False

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If CltInfoTxt = "ja" Then
            ' Opens the help file from the application's folder through Explorer, choosing the
            ' Japanese or English file by CltInfoTxt. The quotes keep paths that contain spaces
            ' together.
            Shell("Explorer.exe """ & My.Application.Info.DirectoryPath & "\FDTD1_help.mht""", vbNormalFocus)
        Else
            Shell("Explorer.exe """ & My.Application.Info.DirectoryPath & "\FDTD1_helpe.mht""", vbNormalFocus)
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' An empty name is passed, matching DataOpen, where an empty name means the user picks a
        ' file.
        If Not (bStartUp) Then DataSave("DATA", "")
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If Not (bStartUp) Then DataSave("SETTING", "")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If Not bStartUp Then
            ' DispAndCalc1 runs even when DataOpen returned early, for example after the dialog
            ' was cancelled or an error occurred. By then bStartUp has already been reset.
            DataOpen("SETTING", "")
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' Shows the settings comment at Top 270, or hides it again far above the form.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Any Top other than exactly 270 counts as hidden, so this toggle depends on DataOpen
        ' using the same two values.
        If TextBox24.Top = 270 Then
            TextBox24.Top = -1000
        Else
            TextBox24.Top = 270
        End If
    End Sub
End Class
