' Handles keyboard and button input for starting, stopping and pausing a timed run. Each key and
' click handler returns at once while bStartUp is True. Button1 switches between running (red) and
' stopped (green). In either direction it locks or unlocks a set of radio buttons, saves or
' restores three inputs through fields, and calls DispAndCalc1; starting also sets Timer1's
' interval from TextBox7. Button2 flips a pause state that is held only in its back colour, by
' click or by key. Numeric text boxes rewrite their contents on KeyUp, and Timer1's tick only sets
' bTimeResume.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the value "ja" selects the Japanese captions for Button1 and Button2; any other value,
    ''' Nothing included, gives English.
    ''' </summary>
    Dim CltInfoTxt As String
    Dim bStartUp As Boolean = True     'スタートアップ中Change系イベントを無効にする
    ''' <summary>
    ''' Set to True on every Button1 click after startup, whether the click starts or stops a run.
    ''' </summary>
    Dim bOnCalc As Boolean      'Stop中にForm１に入る場合Stopを継続するため
    ''' <summary>
    ''' Each Timer1 tick sets this to True, and nothing in this file sets it back.
    ''' </summary>
    Dim bTimeResume As Boolean  'Timer1_Tickの通過有無
    ''' <summary>
    ''' Together with the next two fields, this is filled when a run starts and written back into
    ''' CheckBox15, TextBox14 and CheckBox22 when the run stops, so any edits made to those controls
    ''' during a run are undone.
    ''' </summary>
    Dim fLastLeft As Boolean    'チェックボックス15の保存場所
    Dim sLastTextbox14text As String    'テキストボックス14の保存場所
    Dim bLastCheckbox22 As Boolean  'チェックボックス22の保存場所

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button

    ''' <summary>
    ''' Each KeyUp handler below passes its box's text, the key value and four numbers of its own to
    ''' KeyUpDownChangeTextData, and the returned string replaces the box's text.
    ''' </summary>
    Private Sub TextBox30_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox30.Text = KeyUpDownChangeTextData(Me.TextBox30.Text, e.KeyValue, 0.1, 10, 0.01, 0.1)
    End Sub

    Private Sub TextBox11_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox11.Text = KeyUpDownChangeTextData(Me.TextBox11.Text, e.KeyValue, 0.1, 10, 0.1, 1)
    End Sub

    Private Sub TextBox12_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox12.Text = KeyUpDownChangeTextData(Me.TextBox12.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox13_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyUp
        If bStartUp = True Then Exit Sub
        ' TextBox13 is the only box here whose first number is negative (-500).
        Me.TextBox13.Text = KeyUpDownChangeTextData(Me.TextBox13.Text, e.KeyValue, -500, 500, 1, 10)
    End Sub

    Private Sub TextBox14_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyUp
        If bStartUp = True Then Exit Sub
        ' A pause list such as "50:120" is left as typed.
        If InStr(Me.TextBox14.Text, ":") <> 0 Then Exit Sub
        Me.TextBox14.Text = KeyUpDownChangeTextData(Me.TextBox14.Text, e.KeyValue, 0, 100000, 1, 10)
    End Sub

    Private Sub TextBox15_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox15.Text = KeyUpDownChangeTextData(Me.TextBox15.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox16_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox16.Text = KeyUpDownChangeTextData(Me.TextBox16.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox17_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox17.Text = KeyUpDownChangeTextData(Me.TextBox17.Text, e.KeyValue, 0, 100000, 1, 10)
    End Sub

    Private Sub TextBox18_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox18.Text = KeyUpDownChangeTextData(Me.TextBox18.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox19_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox19.Text = KeyUpDownChangeTextData(Me.TextBox19.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox20_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox20.Text = KeyUpDownChangeTextData(Me.TextBox20.Text, e.KeyValue, 0, 2, 0.05, 0.1)
    End Sub

    Private Sub TextBox21_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox21.Text = KeyUpDownChangeTextData(Me.TextBox21.Text, e.KeyValue, 0, 1000, 1, 10)
    End Sub

    Private Sub TextBox25_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox25.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox25.Text = KeyUpDownChangeTextData(Me.TextBox25.Text, e.KeyValue, 1, 100000, 1, 10)
    End Sub

    Private Sub TextBox26_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox26.Text = KeyUpDownChangeTextData(Me.TextBox26.Text, e.KeyValue, 0, 10, 0.1, 1)
    End Sub

    Private Sub TextBox28_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox28.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox28.Text = KeyUpDownChangeTextData(Me.TextBox28.Text, e.KeyValue, 0.1, 100, 0.1, 1)
    End Sub

    Private Sub TextBox29_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyUp
        If bStartUp = True Then Exit Sub
        Me.TextBox29.Text = KeyUpDownChangeTextData(Me.TextBox29.Text, e.KeyValue, 0.1, 100, 0.1, 1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If bStartUp = True Then Exit Sub
        button2_control()
    End Sub

    Private Sub Button2_KeyUp(sender As Object, e As KeyEventArgs) Handles Button2.KeyUp
        If bStartUp = True Then Exit Sub
        ' Any key other than F9, S, P or R is ignored here. These keys reach Button2 during a run
        ' because Button1 gives it focus when the run starts.
        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.S Or e.KeyCode = Keys.P Or e.KeyCode = Keys.R Then
            button2_control()
        End If
    End Sub

    ''' <summary>
    ''' Button2's back colour is the pause state: the default colour means running and yellow means
    ''' paused. Each call flips that state and sets the caption to the action the next press will
    ''' take.
    ''' </summary>
    Private Sub button2_control()
        If Me.Button2.BackColor = System.Windows.Forms.Control.DefaultBackColor Then
            Me.Button2.BackColor = Color.Yellow
            If CltInfoTxt = "ja" Then
                Button2.Text = "再開"
            Else
                Button2.Text = "Restart"
            End If
        Else
            Me.Button2.BackColor = System.Windows.Forms.Control.DefaultBackColor
            If CltInfoTxt = "ja" Then
                Button2.Text = "一旦停止"
            Else
                Button2.Text = "Pause"
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If bStartUp = True Then Exit Sub


        bOnCalc = True
        ' Setting Top to -1000 places TextBox24 above the visible client area, which hides it
        ' without changing Visible.
        Me.TextBox24.Top = -1000
        ' A red Button1 marks a run in progress, so this branch stops the run and the else branch
        ' starts one.
        If Button1.BackColor = Color.Red Then
            Me.Button1.BackColor = Color.Green
            If CltInfoTxt = "ja" Then
                Button1.Text = "開始"
                Button2.Text = "一旦停止"
            Else
                Button1.Text = "Start"
                Button2.Text = "Pause"
            End If
            ' Stopping also clears any pause, so the next run starts un-paused.
            Me.Button2.BackColor = System.Windows.Forms.Control.DefaultBackColor

            ' These are the same fifteen radio buttons that are disabled when a run starts.
            Me.RadioButton9.Enabled = True
            Me.RadioButton10.Enabled = True
            Me.RadioButton11.Enabled = True
            Me.RadioButton12.Enabled = True
            Me.RadioButton13.Enabled = True
            Me.RadioButton14.Enabled = True
            Me.RadioButton15.Enabled = True
            Me.RadioButton16.Enabled = True
            Me.RadioButton18.Enabled = True
            Me.RadioButton19.Enabled = True
            Me.RadioButton20.Enabled = True
            Me.RadioButton21.Enabled = True
            Me.RadioButton22.Enabled = True
            Me.RadioButton23.Enabled = True
            Me.RadioButton25.Enabled = True
            Me.CheckBox15.Checked = fLastLeft
            Me.TextBox14.Text = sLastTextbox14text
            Me.CheckBox22.Checked = bLastCheckbox22
            ' DispAndCalc1 runs at both ends of a run, after the controls have reached their new
            ' state.
            DispAndCalc1()
        Else
            fLastLeft = CheckBox15.Checked              'Stopの瞬間の値を保存
            sLastTextbox14text = TextBox14.Text
            bLastCheckbox22 = CheckBox22.Checked
            ' One step runs per tick of Timer1, every TextBox7 seconds; a blank or zero box gives the
            ' shortest interval.
            Timer1.Interval = Math.Max(1, CInt(Val(TextBox7.Text) * 1000))
            ' The interval set above converts seconds to milliseconds: "2.5" gives 2500 ms, and
            ' "3x" gives 3000 ms because Val reads only the leading number.
            If CltInfoTxt = "ja" Then
                Button1.Text = "停止"
            Else
                Button1.Text = "Stop"
            End If
            Me.Button1.BackColor = Color.Red
            ' Focus moves to Button2 so that the pause keys handled in Button2_KeyUp work during
            ' the run.
            Me.Button2.Focus()

            ' These radio buttons stay disabled for the whole run, so their selection cannot
            ' change while it is in progress.
            Me.RadioButton9.Enabled = False
            Me.RadioButton10.Enabled = False
            Me.RadioButton11.Enabled = False
            Me.RadioButton12.Enabled = False
            Me.RadioButton13.Enabled = False
            Me.RadioButton14.Enabled = False
            Me.RadioButton15.Enabled = False
            Me.RadioButton16.Enabled = False
            Me.RadioButton18.Enabled = False
            Me.RadioButton19.Enabled = False
            Me.RadioButton20.Enabled = False
            Me.RadioButton21.Enabled = False
            Me.RadioButton22.Enabled = False
            Me.RadioButton23.Enabled = False
            Me.RadioButton25.Enabled = False
            DispAndCalc1()
        End If
    End Sub

    ''' <summary>
    ''' The tick does no work of its own and does not check bStartUp; it only records that the timer
    ''' has fired.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        'タイマーイベントが開始を示した場合、フラグセット(9時付近の不具合対策）
        bTimeResume = True
    End Sub

End Class
