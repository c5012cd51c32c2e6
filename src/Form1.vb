' Holds the main form's event-bound controls, a settings file path beside the executable, start-up
' logic and a keyboard helper for numeric text boxes. Load sets the UI language code, sizes FExt
' and UExt, assigns the drawing colours, labels Button1 and Button2 in Japanese or English, and
' reloads saved settings if the status CSV exists. Only after that does it enable Timer1, clear
' bStartUp and adjust the form size. KeyUpDownChangeTextData takes text in and returns text,
' stepping a value with arrow and page keys within bounds.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Built once from the application directory; Form1_Load tests this same path and passes it to
    ''' DataOpen.
    ''' </summary>
    Dim StatusFileName As String = My.Application.Info.DirectoryPath & "\FDTD1_status.csv"

    ''' <summary>
    ''' Ends start-up: language, wave data arrays, colours, buttons, Timer1, then frame 0.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CltInfoTxt = System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        ' ReDim with an upper bound of 1000 gives 1001 elements, indices 0 to 1000, and discards
        ' any earlier contents.
        ReDim FExt(1000)
        ReDim UExt(1000)
        ColorPicBack = Color.White
        ColorPicScale = Color.Gray
        ColorPicLightScale = Color.LightGray
        ColorPressureLine = Color.Red
        ColorPotentialLine = Color.Magenta
        ColorParticleVelocityLine = Color.Blue
        ColorDisplacmentLine = Color.Green
        ' All seven colour fields are assigned before SetColors runs.
        SetColors()
        Me.Button1.BackColor = Color.Green
        Me.Button2.BackColor = System.Windows.Forms.Control.DefaultBackColor
        ' Only the exact code "ja" selects Japanese captions; every other language falls through
        ' to English.
        If CltInfoTxt = "ja" Then
            Button1.Text = "開始"
            Button2.Text = "一旦停止"
        Else
            Button1.Text = "Start"
            Button2.Text = "Pause"
        End If
        ' "Start with these settings" saved this file; the window starts with them.
        If My.Computer.FileSystem.FileExists(StatusFileName) Then
            CheckBox23.Checked = True
            DataOpen("STATUS", StatusFileName)
        End If
        ' Timer1 is enabled only after any saved status has been loaded, and bStartUp is cleared
        ' as the last flag change of Load.
        Timer1.Enabled = True
        bStartUp = False
        FormSizePosAdjust()
    End Sub

    ''' <summary>
    ''' Returns the new text for a numeric box. Val reads the leading number, so non-numeric text
    ''' counts as 0. Up and Down step by incS, PageUp/Right and PageDown/Left by incL, and other
    ''' keys leave the value alone but still clamp and reformat it. Example: s = "9.5", PageUp, incL
    ''' = 2, max = 10 gives 11.5, which is clamped to 10 and returned as "10".
    ''' </summary>
    Public Function KeyUpDownChangeTextData(ByVal s As String, ByVal eKey As Integer, ByVal min As Double, ByVal max As Double, ByVal incS As Double, ByVal incL As Double) As String
        Dim v As Double
        ' Equality means only Shift alone returns the text unchanged; Shift combined with Ctrl or
        ' Alt still steps.
        If Control.ModifierKeys = Keys.Shift Then
            Return s
        End If

        v = Val(s)
        If eKey = Keys.Up Then
            v += incS
        ElseIf eKey = Keys.Down Then
            v -= incS
        ElseIf eKey = Keys.PageUp Or eKey = Keys.Right Then
            v += incL
        ElseIf eKey = Keys.PageDown Or eKey = Keys.Left Then
            v -= incL
        End If

        ' Clamping runs after the step, so text already outside min..max is pulled back even for
        ' keys that do not step.
        If v < min Then v = min
        If v > max Then v = max

        ' A typed trailing point is kept so a half-entered decimal survives reformatting; the Len
        ' test keeps Mid off an empty string.
        If Len(s) > 0 AndAlso Mid(s, Len(s), 1) = "." Then
            Return Trim$(v) + "."
        Else
            Return Trim$(v)
        End If
    End Function
End Class
