<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton7 As RadioButton
    Friend WithEvents RadioButton8 As RadioButton
    Friend WithEvents Button5 As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents RadioButton9 As RadioButton
    Friend WithEvents RadioButton10 As RadioButton
    Friend WithEvents RadioButton11 As RadioButton
    Friend WithEvents CheckBox14 As CheckBox
    Friend WithEvents CheckBox15 As CheckBox
    Friend WithEvents CheckBox16 As CheckBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents CheckBox17 As CheckBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents RadioButton12 As RadioButton
    Friend WithEvents CheckBox18 As CheckBox
    Friend WithEvents RadioButton13 As RadioButton
    Friend WithEvents RadioButton14 As RadioButton
    Friend WithEvents RadioButton15 As RadioButton
    Friend WithEvents RadioButton16 As RadioButton
    Friend WithEvents Label14 As Label
    Friend WithEvents RadioButton17 As RadioButton
    Friend WithEvents RadioButton18 As RadioButton
    Friend WithEvents CheckBox19 As CheckBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton22 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox24
        '
        Me.TextBox24.Multiline = True
        Me.TextBox24.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox24.Location = New System.Drawing.Point(416, -1000)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(500, 120)
        Me.TextBox24.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton8)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton24)
        Me.GroupBox1.Controls.Add(Me.RadioButton17)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton7)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 196)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.Text = "Wave shape"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.Text = "Trapezoid"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.Location = New System.Drawing.Point(8, 42)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton8.TabIndex = 3
        Me.RadioButton8.Text = "Square (+/-)"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(8, 66)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "Sine"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton24
        '
        Me.RadioButton24.Location = New System.Drawing.Point(8, 90)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton24.TabIndex = 5
        Me.RadioButton24.Text = "Raised cosine"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.Location = New System.Drawing.Point(8, 114)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton17.TabIndex = 6
        Me.RadioButton17.Text = "Burst"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(8, 138)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton6.TabIndex = 7
        Me.RadioButton6.Text = "Gaussian sine"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(8, 162)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton7.TabIndex = 8
        Me.RadioButton7.Text = "External data"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(122, 138)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Text = "10"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.TextBox8)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.TextBox9)
        Me.GroupBox2.Controls.Add(Me.CheckBox27)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 204)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(180, 120)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.Text = "Damping"
        '
        'RadioButton5
        '
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton5.TabIndex = 11
        Me.RadioButton5.Text = "None"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 42)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "Macro"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(122, 42)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(50, 20)
        Me.TextBox8.TabIndex = 13
        Me.TextBox8.Text = "0.99"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(8, 66)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton4.TabIndex = 14
        Me.RadioButton4.Text = "Dispersion"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(122, 66)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(50, 20)
        Me.TextBox9.TabIndex = 15
        Me.TextBox9.Text = "0.05"
        '
        'CheckBox27
        '
        Me.CheckBox27.Location = New System.Drawing.Point(8, 92)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox27.TabIndex = 16
        Me.CheckBox27.Text = "Wide dispersion"
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(196, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Dt (time step / cell)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(350, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(56, 20)
        Me.TextBox1.TabIndex = 18
        Me.TextBox1.Text = "1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(196, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Sine period (cells)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(350, 32)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(56, 20)
        Me.TextBox2.TabIndex = 20
        Me.TextBox2.Text = "20"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(196, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Number of cells"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(350, 56)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(56, 20)
        Me.TextBox3.TabIndex = 22
        Me.TextBox3.Text = "200"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(196, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Pulse width (cells)"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(350, 80)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(56, 20)
        Me.TextBox4.TabIndex = 24
        Me.TextBox4.Text = "20"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(196, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Pulse start cell"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(350, 104)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(56, 20)
        Me.TextBox5.TabIndex = 26
        Me.TextBox5.Text = "20"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(196, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 16)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Pulse slope (cells)"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(350, 128)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(56, 20)
        Me.TextBox6.TabIndex = 28
        Me.TextBox6.Text = "5"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(196, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Animation interval (s)"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(350, 152)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(56, 20)
        Me.TextBox7.TabIndex = 30
        Me.TextBox7.Text = "0.02"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(196, 179)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 16)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Impedance ratio"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(350, 176)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(56, 20)
        Me.TextBox11.TabIndex = 32
        Me.TextBox11.Text = "1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(196, 203)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Impedance change at cell"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(350, 200)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(56, 20)
        Me.TextBox12.TabIndex = 34
        Me.TextBox12.Text = "100"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(196, 227)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(150, 16)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Plot sensitivity"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(350, 224)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(56, 20)
        Me.TextBox29.TabIndex = 36
        Me.TextBox29.Text = "1"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(196, 251)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 16)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "Charge trace from step"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(350, 248)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(56, 20)
        Me.TextBox17.TabIndex = 38
        Me.TextBox17.Text = "0"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(196, 275)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(150, 16)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Image Y radius"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(350, 272)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(56, 20)
        Me.TextBox20.TabIndex = 40
        Me.TextBox20.Text = "0.5"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(196, 299)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(150, 16)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Marker 2 cell"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(350, 296)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(56, 20)
        Me.TextBox21.TabIndex = 42
        Me.TextBox21.Text = "150"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(416, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox1.TabIndex = 43
        Me.CheckBox1.Text = "Pressure"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(416, 32)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox2.TabIndex = 44
        Me.CheckBox2.Text = "Particle velocity"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(416, 56)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox5.TabIndex = 45
        Me.CheckBox5.Text = "Symmetric"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(416, 80)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox3.TabIndex = 46
        Me.CheckBox3.Text = "Mirror: reverse velocity"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(416, 104)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox6.TabIndex = 47
        Me.CheckBox6.Text = "Mirror: reverse pressure"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.Location = New System.Drawing.Point(416, 128)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox14.TabIndex = 48
        Me.CheckBox14.Text = "Mirror scale"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(576, 128)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(40, 20)
        Me.TextBox26.TabIndex = 49
        Me.TextBox26.Text = "1.2"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(416, 152)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox7.TabIndex = 50
        Me.CheckBox7.Text = "Invert pressure"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(416, 176)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox8.TabIndex = 51
        Me.CheckBox8.Text = "Invert velocity"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.Location = New System.Drawing.Point(416, 200)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox19.TabIndex = 52
        Me.CheckBox19.Text = "Half-cell average"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.Location = New System.Drawing.Point(416, 224)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox15.TabIndex = 53
        Me.CheckBox15.Text = "Left end free"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.Location = New System.Drawing.Point(416, 248)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox18.TabIndex = 54
        Me.CheckBox18.Text = "Free left end at step = cells"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.Location = New System.Drawing.Point(416, 272)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox13.TabIndex = 55
        Me.CheckBox13.Text = "Auto pause"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(576, 272)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(40, 20)
        Me.TextBox14.TabIndex = 56
        Me.TextBox14.Text = "50"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(620, 272)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(40, 20)
        Me.TextBox25.TabIndex = 57
        Me.TextBox25.Text = "10"
        '
        'CheckBox23
        '
        Me.CheckBox23.Location = New System.Drawing.Point(416, 296)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox23.TabIndex = 58
        Me.CheckBox23.Text = "Start with these settings"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.Location = New System.Drawing.Point(680, 8)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox9.TabIndex = 59
        Me.CheckBox9.Text = "Overlay graphs"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.Location = New System.Drawing.Point(680, 32)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox12.TabIndex = 60
        Me.CheckBox12.Text = "Graph offset"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(840, 32)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(40, 20)
        Me.TextBox13.TabIndex = 61
        Me.TextBox13.Text = "0"
        '
        'CheckBox10
        '
        Me.CheckBox10.Location = New System.Drawing.Point(680, 56)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox10.TabIndex = 62
        Me.CheckBox10.Text = "Thick lines"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.Location = New System.Drawing.Point(680, 80)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox11.TabIndex = 63
        Me.CheckBox11.Text = "Black lines"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.Location = New System.Drawing.Point(680, 104)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox16.TabIndex = 64
        Me.CheckBox16.Text = "Displacement"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(840, 104)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(40, 20)
        Me.TextBox30.TabIndex = 65
        Me.TextBox30.Text = "1"
        '
        'CheckBox17
        '
        Me.CheckBox17.Location = New System.Drawing.Point(680, 128)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox17.TabIndex = 66
        Me.CheckBox17.Text = "Transducer"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(840, 128)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(40, 20)
        Me.TextBox15.TabIndex = 67
        Me.TextBox15.Text = "150"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(884, 128)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(40, 20)
        Me.TextBox16.TabIndex = 68
        Me.TextBox16.Text = "10"
        '
        'CheckBox20
        '
        Me.CheckBox20.Location = New System.Drawing.Point(680, 152)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox20.TabIndex = 69
        Me.CheckBox20.Text = "Image"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(840, 152)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(40, 20)
        Me.TextBox18.TabIndex = 70
        Me.TextBox18.Text = "20"
        '
        'CheckBox21
        '
        Me.CheckBox21.Enabled = False
        Me.CheckBox21.Location = New System.Drawing.Point(680, 176)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox21.TabIndex = 71
        Me.CheckBox21.Text = "Markers"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(840, 176)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(40, 20)
        Me.TextBox19.TabIndex = 72
        Me.TextBox19.Text = "50"
        '
        'CheckBox22
        '
        Me.CheckBox22.Location = New System.Drawing.Point(680, 200)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox22.TabIndex = 73
        Me.CheckBox22.Text = "Marker labels"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(840, 200)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(40, 20)
        Me.TextBox22.TabIndex = 74
        Me.TextBox22.Text = "A"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(884, 200)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(40, 20)
        Me.TextBox23.TabIndex = 75
        Me.TextBox23.Text = "B"
        '
        'CheckBox28
        '
        Me.CheckBox28.Location = New System.Drawing.Point(680, 224)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox28.TabIndex = 76
        Me.CheckBox28.Text = "Total pressure"
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(840, 224)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(40, 20)
        Me.TextBox28.TabIndex = 77
        Me.TextBox28.Text = "2"
        '
        'CheckBox24
        '
        Me.CheckBox24.Location = New System.Drawing.Point(680, 248)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(156, 20)
        Me.CheckBox24.TabIndex = 78
        Me.CheckBox24.Text = "Large time label"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(840, 248)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(40, 20)
        Me.TextBox27.TabIndex = 79
        Me.TextBox27.Text = "0"
        '
        'CheckBox25
        '
        Me.CheckBox25.Location = New System.Drawing.Point(680, 272)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox25.TabIndex = 80
        Me.CheckBox25.Text = "Save frames (JPEG)"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.Location = New System.Drawing.Point(680, 296)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox26.TabIndex = 81
        Me.CheckBox26.Text = "Save raw data (RawData.csv)"
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton9)
        Me.GroupBox3.Controls.Add(Me.RadioButton10)
        Me.GroupBox3.Controls.Add(Me.RadioButton11)
        Me.GroupBox3.Controls.Add(Me.RadioButton12)
        Me.GroupBox3.Controls.Add(Me.RadioButton13)
        Me.GroupBox3.Controls.Add(Me.RadioButton14)
        Me.GroupBox3.Controls.Add(Me.RadioButton18)
        Me.GroupBox3.Controls.Add(Me.RadioButton15)
        Me.GroupBox3.Controls.Add(Me.RadioButton16)
        Me.GroupBox3.Controls.Add(Me.RadioButton19)
        Me.GroupBox3.Controls.Add(Me.RadioButton20)
        Me.GroupBox3.Controls.Add(Me.RadioButton21)
        Me.GroupBox3.Controls.Add(Me.RadioButton22)
        Me.GroupBox3.Controls.Add(Me.RadioButton23)
        Me.GroupBox3.Controls.Add(Me.RadioButton25)
        Me.GroupBox3.Location = New System.Drawing.Point(930, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(168, 330)
        Me.GroupBox3.TabIndex = 82
        Me.GroupBox3.Text = "Presets"
        '
        'RadioButton9
        '
        Me.RadioButton9.Checked = True
        Me.RadioButton9.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton9.TabIndex = 83
        Me.RadioButton9.Text = "Standard"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(8, 38)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton10.TabIndex = 84
        Me.RadioButton10.Text = "Collision +/+"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(8, 58)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton11.TabIndex = 85
        Me.RadioButton11.Text = "Collision +/-"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.Location = New System.Drawing.Point(8, 78)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton12.TabIndex = 86
        Me.RadioButton12.Text = "Hit a rod"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.Location = New System.Drawing.Point(8, 98)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton13.TabIndex = 87
        Me.RadioButton13.Text = "Receive 1"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.Location = New System.Drawing.Point(8, 118)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton14.TabIndex = 88
        Me.RadioButton14.Text = "Receive 2"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton18
        '
        Me.RadioButton18.Location = New System.Drawing.Point(8, 138)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton18.TabIndex = 89
        Me.RadioButton18.Text = "Receive 3"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.Location = New System.Drawing.Point(8, 158)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton15.TabIndex = 90
        Me.RadioButton15.Text = "Cantilever"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.Location = New System.Drawing.Point(8, 178)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton16.TabIndex = 91
        Me.RadioButton16.Text = "Impedance step"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.Location = New System.Drawing.Point(8, 198)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton19.TabIndex = 92
        Me.RadioButton19.Text = "Macro damping"
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.Location = New System.Drawing.Point(8, 218)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton20.TabIndex = 93
        Me.RadioButton20.Text = "Dispersion damping"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.Location = New System.Drawing.Point(8, 238)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton21.TabIndex = 94
        Me.RadioButton21.Text = "Release a spring"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'RadioButton22
        '
        Me.RadioButton22.Location = New System.Drawing.Point(8, 258)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton22.TabIndex = 95
        Me.RadioButton22.Text = "Drive a pile"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.Location = New System.Drawing.Point(8, 278)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton23.TabIndex = 96
        Me.RadioButton23.Text = "Hit a spring"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'RadioButton25
        '
        Me.RadioButton25.Location = New System.Drawing.Point(8, 298)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton25.TabIndex = 97
        Me.RadioButton25.Text = "Free left end later"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1106, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 30)
        Me.Button1.TabIndex = 98
        Me.Button1.Text = "Start"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1106, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 30)
        Me.Button2.TabIndex = 99
        Me.Button2.Text = "Pause"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1106, 76)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 26)
        Me.Button3.TabIndex = 100
        Me.Button3.Text = "Load wave data"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1106, 106)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 26)
        Me.Button5.TabIndex = 101
        Me.Button5.Text = "Save wave data"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(1106, 136)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(140, 26)
        Me.Button7.TabIndex = 102
        Me.Button7.Text = "Load settings"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1106, 166)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 26)
        Me.Button6.TabIndex = 103
        Me.Button6.Text = "Save settings"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(1106, 196)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 26)
        Me.Button8.TabIndex = 104
        Me.Button8.Text = "Comment"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1106, 226)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 26)
        Me.Button4.TabIndex = 105
        Me.Button4.Text = "Help"
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.Location = New System.Drawing.Point(416, 344)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 20)
        Me.Label10.TabIndex = 106
        Me.Label10.Text = "Pressure"
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.Location = New System.Drawing.Point(508, 344)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 20)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Velocity"
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.Location = New System.Drawing.Point(600, 344)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 20)
        Me.Label12.TabIndex = 108
        Me.Label12.Text = "Displacement"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.Location = New System.Drawing.Point(692, 344)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 20)
        Me.Label13.TabIndex = 109
        Me.Label13.Text = "Charge"
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Location = New System.Drawing.Point(784, 344)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 20)
        Me.Label15.TabIndex = 110
        Me.Label15.Text = "Background"
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Location = New System.Drawing.Point(876, 344)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 20)
        Me.Label18.TabIndex = 111
        Me.Label18.Text = "Scale"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(1136, 344)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox4.TabIndex = 112
        Me.CheckBox4.Text = "Right end free"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(8, 368)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1232, 576)
        Me.PictureBox1.TabIndex = 113
        Me.PictureBox1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 20
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1248, 952)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox14)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.CheckBox19)
        Me.Controls.Add(Me.CheckBox15)
        Me.Controls.Add(Me.CheckBox18)
        Me.Controls.Add(Me.CheckBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.CheckBox23)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.CheckBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.CheckBox16)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.CheckBox17)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.CheckBox20)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.CheckBox21)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.CheckBox22)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.CheckBox28)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.CheckBox24)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.CheckBox25)
        Me.Controls.Add(Me.CheckBox26)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "FDTD1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
