' Handles this partial class's option controls: each radio button, check box or group-box entry
' re-runs DispAndCalc1 unless bStartUp is set. bStartUp is the shared guard flag: start-up code
' sets it to silence these handlers, and some handlers set it themselves while changing other
' controls so no nested recalculation fires. Most handlers also set bStopExit before
' recalculating. Resizing the window refits PictureBox1 below CheckBox4 and redraws. Button3 loads
' data through DataOpen, and CheckBox23 writes or deletes the status file.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by most option handlers before a recalculation and never cleared in this part of
    ''' the class; the CheckBox4, 15, 18, 19, 20, 21 and 28 handlers leave it unchanged.
    ''' </summary>
    Dim bStopExit As Boolean

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter fires when focus moves into the group box, so merely tabbing or clicking into it
    ''' triggers a full recalculation.
    ''' </summary>
    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio button that becomes checked and for the one that is
    ''' cleared, so switching within a group calls DispAndCalc1 twice.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton17_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton17.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub RadioButton24_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton24.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' Unlike most neighbours, this handler recalculates without setting bStopExit.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If Not bStartUp Then
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' Changing this box, or CheckBox10, 12 or 13, triggers no redraw from this part of the class.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
    End Sub

    Private Sub CheckBox10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged
    End Sub

    Private Sub CheckBox11_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox11.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox12.CheckedChanged
    End Sub

    Private Sub CheckBox13_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox13.CheckedChanged
    End Sub

    Private Sub CheckBox14_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox14.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox15_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox15.CheckedChanged

        ' Redraws only while CheckBox18 is unchecked; with CheckBox18 checked, toggling this box
        ' leaves the display as it was.
        If Not bStartUp Then
            If Not CheckBox18.Checked Then
                DispAndCalc1()
            End If
        End If
    End Sub

    Private Sub CheckBox16_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox16.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox17_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox17.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox18.CheckedChanged
        If Not bStartUp Then
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox19_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox19.CheckedChanged
        If Not bStartUp Then
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox20_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox20.CheckedChanged
        ' bStartUp is raised before clearing CheckBox28 so that box's own handler returns at once
        ' instead of recalculating a second time.
        If Not bStartUp Then
            bStartUp = True
            ' CheckBox21 is usable only while CheckBox20 is checked.
            If CheckBox20.Checked Then
                CheckBox21.Enabled = True
            Else
                CheckBox21.Enabled = False
            End If
            ' Any change to CheckBox20, checking or unchecking, clears CheckBox28.
            If CheckBox28.Checked Then
                CheckBox28.Checked = False
            End If
            ' The guard is lowered before the single recalculation that covers all of the changes
            ' above.
            bStartUp = False
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox28_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox28.CheckedChanged
        ' CheckBox28 and CheckBox20 exclude each other, and checking CheckBox28 clears CheckBox20.
        If Not bStartUp Then
            bStartUp = True
            If CheckBox28.Checked Then
                CheckBox20.Checked = False
                ' CheckBox21 must be disabled here, because the CheckBox20 handler that normally
                ' does it returns early while bStartUp is raised.
                CheckBox21.Enabled = False
            End If
            ' Unchecking CheckBox28 changes no other control but still redraws.
            bStartUp = False
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox21_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox21.CheckedChanged
        If Not bStartUp Then
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' Checked, the current settings are saved as the start-up settings; unchecked, they are
    ''' dropped.
    ''' </summary>
    Private Sub CheckBox23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox23.CheckedChanged
        ' The guard keeps start-up code that restores this box from rewriting or deleting the
        ' status file.
        If Not bStartUp Then
            If CheckBox23.Checked Then
                DataSave("STATUS", StatusFileName)
            Else
                ' My.Computer.FileSystem.DeleteFile raises an exception when the file does not
                ' exist, and nothing here catches it.
                My.Computer.FileSystem.DeleteFile(StatusFileName)
            End If
        End If
    End Sub

    Private Sub CheckBox24_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox24.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox25.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        If Not bStartUp Then
            bStopExit = True
            DispAndCalc1()
        End If
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' bOnCalc is tested as well, so resizes that happen while a calculation is under way do
        ' not start another one.
        If Not bStartUp AndAlso Not bOnCalc Then
            FormSizePosAdjust()
            ' this routine called at every change in size of window (forced by minimize, maximize etc.)
        End If
    End Sub
    ''' <summary>
    ''' Lays out the picture box and CheckBox4 from the form's outer size. For example, with a form
    ''' of 800 by 600, CheckBox4.Top of 10 and CheckBox4.Height of 20, PictureBox1 gets Top 34,
    ''' Height 600-10-20-16-28 = 526 and Width 784. CheckBox4 moves so its right edge sits 16 pixels
    ''' inside the form's width.
    ''' </summary>
    Sub FormSizePosAdjust()
        If Me.WindowState = FormWindowState.Normal Then ' adjust display only in the normal mode, not when minimized or maximized
            PictureBox1.Left = GroupBox2.Left ' fit picturbox1 in curent window size
            PictureBox1.Top = CheckBox4.Top + CheckBox4.Height + 4
            ' The extra 28 is a further margin below the picture box.
            PictureBox1.Height = Me.Height - CheckBox4.Top - CheckBox4.Height - 16.0F - 28.0F ' additional margin of 16 because it will otherwise not fit
            PictureBox1.Width = Me.Width - 16.0F

            CheckBox4.Left = Me.Width - 16.0F - CheckBox4.Width
            ' The redraw happens only in the Normal state, so a minimized or maximized window
            ' keeps its old layout and image until it is restored.
            DispAndCalc1() ' reminder the image must be reinitialized before adjustment
        End If

    End Sub

    ''' <summary>
    ''' Strings of 30 characters or fewer come back unchanged. Longer ones keep their first 10
    ''' characters, then "....", then the tail from position Len-20 on, which is 21 characters. A
    ''' 40-character label therefore becomes 10+4+21 = 35 characters.
    ''' </summary>
    Private Function Shorten(ByVal s As String) As String
        If Len(s) > 30 Then
            s = Mid(s, 1, 10) & "...." & Mid(s, Len(s) - 20)
            ' the y label is too long. make it shorter!
        End If
        Return s
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Not bStartUp Then
            ' DataOpen is called with "DATA" and an empty second argument, and the display is
            ' redrawn afterwards. Clicks are ignored while bStartUp is set.
            DataOpen("DATA", "")
            DispAndCalc1()
        End If
    End Sub

End Class
