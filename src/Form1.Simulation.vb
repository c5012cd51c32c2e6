' Runs and animates a one-dimensional staggered-grid simulation of a pressure field FM1 and a
' particle-velocity field UMZ along a row of cells, drawing every step into PictureBox1.
' DispAndCalc1 reads its parameters from the form's text boxes and check boxes, builds the
' starting profiles, draws the first frame, and then loops. Each pass updates velocity, pins the
' ends, accumulates displacement FZ, updates pressure, applies damping or spreading and redraws.
' The loop yields to the UI with Application.DoEvents and is steered by shared state: a green
' Button1 stops it, a yellow Button2 holds it, and each pass waits for the bTimeResume flag.
' CaptureImage copies a screen rectangle so that each frame can be saved as a JPEG.
Imports System.Math
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Disp1 and Display"
    ''' <summary>
    ''' Takes no arguments and returns nothing; every input comes from controls and form fields, and
    ''' every exit path ends by clearing bOnCalc. If Button1 is already green on entry, only the
    ''' first frame is drawn and the method returns.
    ''' </summary>
    Private Sub DispAndCalc1()
        Dim Period, Cells, Border As Integer
        Dim Ratio As Single
        ' W is the first cell of a shaped pulse and WaveWidth its length in cells. Wn is the ramp
        ' length of the trapezoid shapes.
        Dim WaveWidth, W, Wn As Integer
        ' H is the per-step multiplier used by RadioButton3, Source is the fraction moved to
        ' neighbours by RadioButton4, and GaussWidth is the envelope width of the Gaussian shape.
        Dim H, Source, GaussWidth As Double
        Dim SinVal As Double
        Dim PauseStep As Integer
        Dim QStart, QLen As Double

        ' Val reads the leading number of the text and gives 0 for text it cannot parse. Assigning
        ' the result to an Integer rounds to nearest with halves to even, so "2.5" becomes 2. Most
        ' boxes are read only here; inside the loop just TextBox14, 19, 21, 22, 23, 25, 27, 28 and
        ' 29 are read again.
        Period = Val(TextBox2.Text)
        Cells = Val(TextBox3.Text)
        Border = Val(TextBox12.Text)
        ' Ratio changes only how cells past Border are plotted. Neither field update uses it, so
        ' it has no effect on the computed values.
        Ratio = Val(TextBox11.Text)
        WaveWidth = Val(TextBox4.Text)
        W = Val(TextBox5.Text)
        Wn = Val(TextBox6.Text)
        H = Val(TextBox8.Text)
        ' Forcing H to 1 when RadioButton3 is off makes the later scaling a no-op, although that
        ' step is also guarded by the same button.
        If RadioButton3.Checked = False Then H = 1
        Source = Val(TextBox9.Text)
        ' Source is zeroed unless RadioButton4 is on, which matches the guard on the spreading
        ' step.
        If RadioButton4.Checked = False Then Source = 0
        GaussWidth = Val(TextBox10.Text)
        PauseStep = 0

        QStart = Val(TextBox15.Text)
        QLen = Val(TextBox16.Text)
        ' ddx is the first step included in the charge trace. It is read once, so editing
        ' TextBox17 during a run has no effect.
        Dim ddx As Integer = Val(TextBox17.Text)
        If CheckBox17.Checked = True Then
            ' A charge window reaching past Cells is replaced by the two cells Cells - 2 and Cells
            ' - 1, so the charge sum stays inside the arrays.
            If Cells < QStart + QLen Then
                QStart = Cells - 2
                QLen = 1
            End If
        End If
        ' NextStop receives the InputBox reply at a pause, FrameFile is the name of the JPEG being
        ' saved, and RawDataText buffers one block of CSV text before it is written.
        Dim NextStop, FrameFile, RawDataText As String
        ' PauseOffset is the default gap to the next pause. It is replaced by TextBox25 whenever a
        ' single-number pause is reached.
        Dim PauseOffset As Integer = 1
        NextStop = ""
        FrameFile = ""
        RawDataText = ""

        ' A single bitmap serves the whole run. g draws into it, it is cleared at the start of
        ' each frame, and PictureBox1 is given it again at the top of each pass.
        Dim bm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim GLineLightGray As New Pen(Color.LightGray, 1)
        Dim GLineGray As New Pen(Color.Gray, 1)
        Dim GLineDarkGray As New Pen(Color.DarkGray, 1)
        Dim GLineBlack As New Pen(Color.Black, 1)
        Dim GLineParticleVelocity As New Pen(ColorParticleVelocityLine, 1)
        Dim GBrushParticleVelocity As New SolidBrush(ColorParticleVelocityLine)
        Dim GLinePress As New Pen(ColorPressureLine, 1)
        Dim GBrushPress As New SolidBrush(ColorPressureLine)
        Dim GLineDisplacment As New Pen(ColorDisplacmentLine, 1)
        Dim GLineDisplacment2 As New Pen(ColorDisplacmentLine, 1)
        Dim GBrushDisplacment As New SolidBrush(ColorDisplacmentLine)
        Dim GLinePotential As New Pen(ColorPotentialLine, 1)
        Dim GBrushPotential As New SolidBrush(ColorPotentialLine)

        Dim PotentialShade As System.Drawing.Color
        ' FromArgb needs whole numbers, so the halved red channel is rounded. For example, R = 255
        ' gives 127.5, which becomes 128. This shade at alpha 190 is used for the dQ/dt curve.
        PotentialShade = System.Drawing.Color.FromArgb(190, ColorPotentialLine.R / 2, ColorPotentialLine.G, ColorPotentialLine.B)
        Dim GLinePotential2 As New Pen(PotentialShade, 1)
        Dim GBrushPotential2 As New SolidBrush(PotentialShade)
        ' The second shade keeps red, halves blue and uses alpha 130. It is used for the slower
        ' five-step difference curve.
        PotentialShade = System.Drawing.Color.FromArgb(130, ColorPotentialLine.R, ColorPotentialLine.G, ColorPotentialLine.B / 2)
        Dim GLinePotential1 As New Pen(PotentialShade, 1)
        Dim GBrushPotential1 As New SolidBrush(PotentialShade)

        Dim GLineTotalPressure As New Pen(Color.Blue, 1)
        Dim GBrushTotalPressure As New SolidBrush(Color.Blue)
        Dim GBrushCharacter As New SolidBrush(Color.Black)
        Dim DrawFont As New Font("Arial", 12)
        Dim DrawFont2 As New Font("Arial", 20)
        Dim DrawFormat As New StringFormat()
        DrawFormat.Alignment = StringAlignment.Near

        ' CheckBox10 widens the curve pens to 2 px. The light, normal and dark gray axis pens stay
        ' 1 px wide.
        If (CheckBox10.Checked = True) Then
            GLineBlack.Width = 2
            GLineParticleVelocity.Width = 2
            GLinePress.Width = 2
            GLineDisplacment.Width = 2
            GLineDisplacment2.Width = 2
            GLinePotential.Width = 2
            GLinePotential2.Width = 2
            GLinePotential1.Width = 2
            GLineTotalPressure.Width = 2
        End If
        ' CheckBox11 gives a monochrome picture: the curve pens and brushes turn black and the
        ' background is white instead of ColorPicBack.
        If CheckBox11.Checked = True Then
            GLineParticleVelocity.Color = Color.Black
            GLinePress.Color = Color.Black
            GLineDisplacment.Color = Color.Black
            GLineDisplacment2.Color = Color.Black
            GLinePotential.Color = Color.Black
            GLinePotential2.Color = Color.Black
            GBrushParticleVelocity.Color = Color.Black
            GBrushPress.Color = Color.Black
            GBrushDisplacment.Color = Color.Black
            GBrushPotential.Color = Color.Black
            GBrushPotential2.Color = Color.Black
            GBrushPotential1.Color = Color.Black
            GBrushTotalPressure.Color = Color.Black
            g.Clear(Color.White)
        Else
            g.Clear(ColorPicBack)
        End If
        Dim PressAxisY, VelAxisY, LeftMargin, ThirdAxisY, YScale As Single
        Dim CellWidth, GFFy, Bb, Dd, Ll As Single
        Dim dp As Double
        Dim GGx, GGy As Single
        ' Acel is the beam half-thickness in units of YScale. Acel2 converts displacement FZ into
        ' a sideways shift measured in cells.
        Dim Acel, Acel2 As Single
        Acel = Val(TextBox20.Text)
        Acel2 = Val(TextBox18.Text)
        ' CheckBox9 overlays pressure and velocity on one baseline. CheckBox12 can separate the
        ' two by TextBox13 pixels. Without CheckBox9 each field gets its own band.
        If CheckBox9.Checked = True Then
            If CheckBox20.Checked = True Or CheckBox28.Checked = True Then
                ' Up to three bands: pressure baseline PressAxisY, velocity baseline VelAxisY and a
                ' third band at ThirdAxisY. For example, height 470 gives PressAxisY = 450·3/9 - 5 =
                ' 145 and ThirdAxisY = 450·7/9 + 5 = 355.
                PressAxisY = (PictureBox1.Height - 20) * 3 / 9 - 5
                If CheckBox12.Checked = True Then
                    VelAxisY = PressAxisY + Val(TextBox13.Text)
                Else
                    VelAxisY = PressAxisY
                End If
                ThirdAxisY = (PictureBox1.Height - 20) * 7 / 9 + 5
                LeftMargin = PictureBox1.Width / 20
                ' Pixels per cell, keeping 100 px at the right where the "time" label is drawn.
                ' For example, width 800 gives LeftMargin = 40, and with Cells = 330, CellWidth =
                ' (800 - 40 - 100) / 330 = 2. Cells must be nonzero.
                CellWidth = (PictureBox1.Width - LeftMargin - 100) / Cells
                ' YScale is negative because screen Y grows downward, so multiplying by it plots
                ' positive values upward. It also sets the half-length of the end markers.
                YScale = -2 * PictureBox1.Height / 9
            Else
                ' This is the overlay layout without a third band, so ThirdAxisY keeps its default
                ' of 0. For example, height 470 gives PressAxisY = 450·3/5 - 5 = 265 and YScale =
                ' -2·470/6 ≈ -156.7.
                PressAxisY = (PictureBox1.Height - 20) * 3 / 5 - 5
                If CheckBox12.Checked = True Then
                    VelAxisY = PressAxisY + Val(TextBox13.Text)
                Else
                    VelAxisY = PressAxisY
                End If
                LeftMargin = PictureBox1.Width / 40
                CellWidth = (PictureBox1.Width - LeftMargin - 20) / Cells
                YScale = -2 * PictureBox1.Height / 6
            End If
        Else
            ' This is the separate-band layout with three bands. For example, height 470 gives
            ' PressAxisY ≈ 123.6, VelAxisY ≈ 262.1, ThirdAxisY ≈ 390.7 and YScale = -58.75, so the
            ' smaller gain keeps three bands apart.
            If CheckBox20.Checked = True Or CheckBox28.Checked = True Then
                PressAxisY = (PictureBox1.Height - 20) * 4 / 14 - 5
                VelAxisY = (PictureBox1.Height - 20) * 8 / 14 + 5
                ThirdAxisY = (PictureBox1.Height - 20) * 12 / 14 + 5
                LeftMargin = PictureBox1.Width / 20
                CellWidth = (PictureBox1.Width - LeftMargin - 100) / Cells
                YScale = -1 * PictureBox1.Height / 8
            Else
                ' This is the separate-band layout with two bands. For example, height 470 gives
                ' PressAxisY = 145, VelAxisY = 355 and YScale = -94.
                PressAxisY = (PictureBox1.Height - 20) * 3 / 9 - 5
                VelAxisY = (PictureBox1.Height - 20) * 7 / 9 + 5
                LeftMargin = PictureBox1.Width / 40
                CellWidth = (PictureBox1.Width - LeftMargin - 20) / Cells
                YScale = -1 * PictureBox1.Height / 5
            End If
        End If
        '軸
        GGx = 0 : Bb = GGx + LeftMargin + Cells * CellWidth     '16pixel
        ' The baselines run from x = 0 to the right edge of the last cell, LeftMargin +
        ' Cells·CellWidth.
        GFFy = PressAxisY : GGy = GFFy : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
        GFFy = VelAxisY : GGy = GFFy : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)

        ' An unchecked CheckBox15 means the left end is fixed. A vertical marker spanning ±YScale
        ' is then drawn at LeftMargin in both bands.
        If CheckBox15.Checked = False Then  '左固定
            GGx = LeftMargin : Bb = GGx
            GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
            GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
        End If
        If CheckBox4.Checked = False Then  '右固定
            ' In this first frame the right-end marker is drawn at the x of cell Cells - 1.
            GGx = LeftMargin + CellWidth * (Cells - 1) : Bb = GGx
            GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
            GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
        End If
        ' A dark gray marker at cell Border shows where the Ratio scaling of the plot begins.
        If Ratio <> 1 Then
            GGx = LeftMargin + CellWidth * Border : Bb = GGx
            GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineDarkGray, GGx, GFFy, Bb, GGy)
            GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineDarkGray, GGx, GFFy, Bb, GGy)

        End If
        ' Two lines in the potential colour mark the charge window, at QStart and at QStart + QLen
        ' cells.
        If CheckBox17.Checked = True Then
            GGx = LeftMargin + CellWidth * QStart : Bb = GGx
            GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLinePotential, GGx, GFFy, Bb, GGy)
            GGx = GGx + CellWidth * QLen : Bb = GGx : g.DrawLine(GLinePotential, GGx, GFFy, Bb, GGy)
        End If

        '力学部初期値
        '//////////////////////////////SetDisp1///////////////////////////////
        Dim i, MC As Integer
        ' Times counts completed steps. It indexes the raw-data rows, the pause targets, FDSum,
        ' FZp and the frame file names.
        Dim Times As Integer
        Times = 0
        Dim Dt As Double
        ' Dt multiplies both field updates. Together with dp it also sets the horizontal spacing
        ' of the two time traces.
        Dt = Val(TextBox1.Text)
        ' An upper bound of Cells + 1 gives one spare slot past the last cell. The velocity shift
        ' below reads it.
        Dim FM1(), UMZCopy(), FM1Copy(), UMZ(), FZ() As Double
        ReDim FM1(Cells + 1)
        ' CInt rounds TextBox28 × Cells + 1 to the array's upper bound. For example, 2 × 200 gives
        ' indices 0 to 401.
        Dim FDSum(CInt(Val(TextBox28.Text) * Cells + 1)) As Double
        ReDim UMZ(Cells + 1), UMZCopy(Cells + 1), FM1Copy(Cells + 1), FZ(Cells + 1)
        ' FZp holds one charge value per step and is indexed by Times, starting at 0.
        Dim FZp(iMaxDataNo) As Double

        Dim DisplacementScale As Double
        ' DisplacementScale is an extra gain applied only when FZ is plotted, independent of the
        ' pressure and velocity gain.
        DisplacementScale = Val(TextBox30.Text)
        Array.Clear(UMZ, 0, Cells + 1)
        Array.Clear(FM1, 0, Cells + 1)
        Array.Clear(FZ, 0, Cells + 1)
        Array.Clear(FZp, 0, iMaxDataNo)

        Dim Acel3 As Double

        ' CheckBox1 seeds pressure and CheckBox2 seeds velocity. Both use the same shape radio
        ' button and the same W, WaveWidth, Wn, Period and GaussWidth, so with both checked the
        ' two profiles start identical.
        If CheckBox1.Checked = True Then
            If RadioButton7.Checked = True Then
                ' The external profile fills cells 0 to Cells - 1, or only the first 1000 cells
                ' when Cells is 1000 or more. The remaining cells stay 0.
                If Cells < 1000 Then
                    For i = 0 To Cells - 1
                        FM1(i) = FExt(i)
                    Next
                Else
                    For i = 0 To 999
                        FM1(i) = FExt(i)
                    Next
                End If
            ElseIf RadioButton1.Checked = True Then
                ' Trapezoid: it rises over Wn cells from W, stays at 1, then falls over Wn cells.
                ' With W = 10, Wn = 5 and WaveWidth = 20, cell 12 gets 0.4, cells 15 to 35 get 1,
                ' cell 36 gets 0.8 and cell 40 gets 0. Wn must be nonzero.
                For i = 0 To Cells
                    If i >= W And i <= (WaveWidth + W + 2 * Wn) Then
                        If i < W + Wn Then
                            FM1(i) = (i - W) / Wn
                        ElseIf i > W + WaveWidth + Wn Then
                            FM1(i) = 1 - (i - Wn - WaveWidth - W) / Wn
                        Else
                            FM1(i) = 1
                        End If
                    Else
                        FM1(i) = 0
                    End If
                Next
            ElseIf RadioButton8.Checked = True Then
                ' Bipolar trapezoid: a positive trapezoid is followed straight away by a negative
                ' one of the same size. With W = 10, Wn = 5 and WaveWidth = 20, cell 41 gets -0.2,
                ' cells 45 to 65 get -1 and cell 70 returns to 0.
                For i = 0 To Cells
                    If i >= W And i <= (W + WaveWidth + 2 * Wn) Then
                        If i < W + Wn Then
                            FM1(i) = (i - W) / Wn
                        ElseIf i > W + WaveWidth + Wn Then
                            FM1(i) = 1 - (i - Wn - WaveWidth - W) / Wn
                        Else
                            FM1(i) = 1
                        End If
                    ElseIf i > W + WaveWidth + 2 * Wn And i <= W + 2 * WaveWidth + 4 * Wn Then
                        If i < W + WaveWidth + 3 * Wn Then
                            FM1(i) = -(i - W - WaveWidth - 2 * Wn) / Wn
                        ElseIf i > W + 2 * WaveWidth + 3 * Wn Then
                            FM1(i) = -1 + (i - 3 * Wn - 2 * WaveWidth - W) / Wn
                        Else
                            FM1(i) = -1
                        End If

                    Else
                        FM1(i) = 0
                    End If
                Next
            ElseIf RadioButton2.Checked = True Then
                ' One sine cycle every Period cells, limited to cells W through W + WaveWidth.
                ' With Period = 20, cell W + 5 gets sin(π/2) = 1.
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        FM1(i) = 1 * Sin((i - W) * 2 * PI / Period)
                    Else
                        FM1(i) = 0
                    End If
                Next
            ElseIf RadioButton24.Checked = True Then
                ' Raised cosine that runs from 0 up to 1 and back every Period cells. With Period
                ' = 20, cell W + 10 gets 1 and cell W gets 0.
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        FM1(i) = 0.5 - 0.5 * Cos((i - W) * 2 * PI / Period)
                    Else
                        FM1(i) = 0
                    End If
                Next
            ElseIf RadioButton17.Checked = True Then
                ' Square wave: a positive sine becomes 1 and a negative one becomes -1 after the
                ' clamp below. A sample whose sine is exactly 0, such as cell W, stays 0.
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        SinVal = Sin((i - W) * 2 * PI / Period)
                        FM1(i) = Abs(SinVal) ^ 0.2
                        If SinVal < 0 Then FM1(i) *= -1
                    Else
                        FM1(i) = 0
                    End If
                Next
                For i = 0 To Cells
                    If FM1(i) > 0 Then FM1(i) = 1
                    If FM1(i) < 0 Then FM1(i) = -1
                Next
            ElseIf RadioButton6.Checked = True Then
                'ガウスビーム
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        ' Sine under a Gaussian envelope centred at W + WaveWidth/2 with width
                        ' GaussWidth. GaussWidth must be nonzero.
                        FM1(i) = 1 * Sin((i - W) * 2 * PI / Period) * Exp((-(i - W - WaveWidth / 2) ^ 2) / (GaussWidth ^ 2))
                    Else
                        FM1(i) = 0
                    End If
                Next
                '-------------------------
            End If

        End If
        ' The velocity seed below repeats the pressure shapes above, branch for branch.
        If CheckBox2.Checked = True Then
            If RadioButton7.Checked = True Then
                If Cells < 1000 Then
                    For i = 0 To Cells - 1
                        UMZ(i) = UExt(i)
                    Next
                Else
                    For i = 0 To 999
                        UMZ(i) = UExt(i)
                    Next
                End If
            ElseIf RadioButton1.Checked = True Then
                For i = 0 To Cells
                    If i >= W And i <= (WaveWidth + W + 2 * Wn) Then
                        If i < W + Wn Then
                            UMZ(i) = (i - W) / Wn
                        ElseIf i > W + WaveWidth + Wn Then
                            UMZ(i) = 1 - (i - Wn - WaveWidth - W) / Wn
                        Else
                            UMZ(i) = 1
                        End If
                    Else
                        UMZ(i) = 0
                    End If
                Next
            ElseIf RadioButton8.Checked = True Then
                For i = 0 To Cells
                    If i >= W And i <= (W + WaveWidth + 2 * Wn) Then
                        If i < W + Wn Then
                            UMZ(i) = (i - W) / Wn
                        ElseIf i > W + WaveWidth + Wn Then
                            UMZ(i) = 1 - (i - Wn - WaveWidth - W) / Wn
                        Else
                            UMZ(i) = 1
                        End If
                    ElseIf i > W + WaveWidth + 2 * Wn And i <= W + 2 * WaveWidth + 4 * Wn Then
                        If i < W + WaveWidth + 3 * Wn Then
                            UMZ(i) = -(i - W - WaveWidth - 2 * Wn) / Wn
                        ElseIf i > W + 2 * WaveWidth + 3 * Wn Then
                            UMZ(i) = -1 + (i - 3 * Wn - 2 * WaveWidth - W) / Wn
                        Else
                            UMZ(i) = -1
                        End If
                    Else
                        UMZ(i) = 0
                    End If
                Next
            ElseIf RadioButton2.Checked = True Then
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        UMZ(i) = Sin((i - W) * 2 * PI / Period)
                    Else
                        UMZ(i) = 0
                    End If
                Next
            ElseIf RadioButton24.Checked = True Then
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        UMZ(i) = 0.5 - 0.5 * Cos((i - W) * 2 * PI / Period)
                    Else
                        UMZ(i) = 0
                    End If
                Next
            ElseIf RadioButton17.Checked = True Then
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        SinVal = Sin((i - W) * 2 * PI / Period)
                        UMZ(i) = Abs(SinVal) ^ 0.2
                        If SinVal < 0 Then UMZ(i) *= -1
                    Else
                        UMZ(i) = 0
                    End If
                Next
                For i = 0 To Cells
                    If UMZ(i) > 0 Then UMZ(i) = 1
                    If UMZ(i) < 0 Then UMZ(i) = -1
                Next
            ElseIf RadioButton6.Checked = True Then
                'ガウスビーム
                For i = 0 To Cells
                    If i >= W And i <= WaveWidth + W Then
                        UMZ(i) = 1 * Sin((i - W) * 2 * PI / Period) * Exp((-(i - W - WaveWidth / 2) ^ 2) / (GaussWidth ^ 2))
                    Else
                        UMZ(i) = 0
                    End If
                Next
                '-------------------------
            End If
            ' Moves the whole velocity profile one cell toward index 0 to give the half-cell
            ' offset of the staggered grid. UMZ(Cells) picks up the zero from the spare slot.
            For i = 1 To Cells + 1
                UMZ(i - 1) = UMZ(i)
            Next
        End If
        ' CheckBox5 copies the left half into the right half as a mirror image and then halves
        ' every value. With Cells = 200 and i = 10, FM1(190) receives FM1(10). The velocity copy
        ' lands one cell further in, at index Cells - i - 1, when exactly one of CheckBox3 or
        ' CheckBox6 is checked, and two cells further in otherwise.
        If CheckBox5.Checked = True Then
            For i = 1 To Cells / 2 - 1
                ' CheckBox3 inverts the mirrored velocity and CheckBox6 inverts the mirrored
                ' pressure. CheckBox14 also scales the mirrored copy by TextBox26.
                If CheckBox3.Checked = True And CheckBox6.Checked = False Then
                    If CheckBox14.Checked = True Then
                        UMZ(Cells - i - 1) = -UMZ(i) * Val(TextBox26.Text)
                        FM1(Cells - i) = FM1(i) * Val(TextBox26.Text)
                    Else
                        UMZ(Cells - i - 1) = -UMZ(i)
                        FM1(Cells - i) = FM1(i)
                    End If
                ElseIf CheckBox6.Checked = True And CheckBox3.Checked = False Then
                    If CheckBox14.Checked = True Then
                        UMZ(Cells - i - 1) = UMZ(i) * Val(TextBox26.Text)
                        FM1(Cells - i) = -FM1(i) * Val(TextBox26.Text)
                    Else
                        UMZ(Cells - i - 1) = UMZ(i)
                        FM1(Cells - i) = -FM1(i)
                    End If
                ElseIf CheckBox6.Checked = False And CheckBox3.Checked = False Then
                    If CheckBox14.Checked = True Then
                        UMZ(Cells - i - 2) = UMZ(i) * Val(TextBox26.Text)
                        FM1(Cells - i) = FM1(i) * Val(TextBox26.Text)
                    Else
                        UMZ(Cells - i - 2) = UMZ(i)
                        FM1(Cells - i) = FM1(i)
                    End If
                ElseIf CheckBox6.Checked = True And CheckBox3.Checked = True Then
                    If CheckBox14.Checked = True Then
                        UMZ(Cells - i - 2) = -UMZ(i) * Val(TextBox26.Text)
                        FM1(Cells - i) = -FM1(i) * Val(TextBox26.Text)
                    Else
                        UMZ(Cells - i - 2) = -UMZ(i)
                        FM1(Cells - i) = -FM1(i)
                    End If
                End If
            Next
            ' After halving, each pulse, the original and its mirror, carries half its original
            ' amplitude.
            For i = 0 To Cells
                UMZ(i) /= 2
                FM1(i) /= 2
            Next
        End If
        ' With both boxes checked, both fields change sign in place and do not move.
        If CheckBox7.Checked = True And CheckBox8.Checked = True Then 'F反転
            For i = 0 To Cells
                FM1(i) = -FM1(i) : UMZ(i) = -UMZ(i)
            Next
        End If
        If CheckBox7.Checked = True And CheckBox8.Checked = False Then 'F->F反転
            ' Ascending order reads FM1(i + 1) before it is overwritten, so the pressure profile
            ' moves one cell left and flips sign. The freed FM1(Cells) is cleared.
            For i = 0 To Cells - 1
                FM1(i) = -FM1(i + 1)
            Next
            FM1(Cells) = 0
        End If
        ' Runs in descending order so that UMZ(i - 1) is read before it is overwritten. The
        ' velocity profile moves one cell right with its sign flipped, and the freed UMZ(0) is
        ' cleared.
        If CheckBox8.Checked = True And CheckBox7.Checked = False Then 'U->U反転
            For i = Cells To 1 Step -1
                UMZ(i) = -UMZ(i - 1)
            Next
            UMZ(0) = 0
        End If
        ' Ascending order means UMZ(i + 1) still holds its old value when it is read. Each cell
        ' therefore becomes the mean of itself and its right neighbour, a half-cell shift, and the
        ' last cell keeps its value.
        If CheckBox19.Checked = True Then 'FU＋1/2
            For i = 0 To Cells - 1
                UMZ(i) = (UMZ(i) + UMZ(i + 1)) / 2
                FM1(i) = (FM1(i) + FM1(i + 1)) / 2
            Next
        End If

        ' Acel3 is the vertical gain in pixels per unit. For example, TextBox29 = 0.5 with YScale
        ' = -94 gives -47, so a value of 1 is drawn 47 px above its baseline.
        Acel3 = CSng(Val(TextBox29.Text)) * YScale

        ' First frame. The segment for cell MC starts at the x of cell MC + 1. When Ratio = 1 the
        ' velocity segment is drawn one further cell to the right.
        If Ratio <> 1 Then
            For MC = 1 To Cells - 2
                GGx = LeftMargin + (MC + 1) * CellWidth : GFFy = GGx + CellWidth
                ' Past Border, pressure is divided by Ratio and velocity is multiplied by it. With
                ' Ratio = 2, a pressure of 1 is drawn as 0.5 and a velocity of 1 as 2.
                If MC > Border Then              'Pressure
                    Bb = PressAxisY + FM1(MC) * Acel3 / Ratio
                    GGy = PressAxisY + FM1(MC + 1) * Acel3 / Ratio
                Else
                    Bb = PressAxisY + FM1(MC) * Acel3
                    GGy = PressAxisY + FM1(MC + 1) * Acel3
                End If
                g.DrawLine(GLinePress, GGx, Bb, GFFy, GGy)
                If MC > Border Then              'Velocity
                    Bb = VelAxisY + UMZ(MC) * Acel3 * Ratio
                    GGy = VelAxisY + UMZ(MC + 1) * Acel3 * Ratio
                    g.DrawLine(GLineParticleVelocity, GGx, Bb, GFFy, GGy)
                    If CheckBox16.Checked = True Then
                        Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                        GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                        g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                    End If
                Else
                    Bb = VelAxisY + UMZ(MC) * Acel3
                    GGy = VelAxisY + UMZ(MC + 1) * Acel3
                    g.DrawLine(GLineParticleVelocity, GGx, Bb, GFFy, GGy)
                    If CheckBox16.Checked = True Then
                        Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                        GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                        g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                    End If
                End If
            Next
        Else
            For MC = 0 To Cells - 2
                GGx = LeftMargin + (MC + 1) * CellWidth : GFFy = GGx + CellWidth
                Bb = VelAxisY + UMZ(MC) * Acel3
                GGy = VelAxisY + UMZ(MC + 1) * Acel3
                g.DrawLine(GLineParticleVelocity, GGx + CellWidth, Bb, GFFy + CellWidth, GGy)
                Bb = PressAxisY + FM1(MC) * Acel3
                GGy = PressAxisY + FM1(MC + 1) * Acel3
                g.DrawLine(GLinePress, GGx, Bb, GFFy, GGy)
                If CheckBox16.Checked = True Then
                    Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                    GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                    g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                End If
            Next
        End If

        ' CheckBox20 adds the beam band around ThirdAxisY. Here only its end guides at cells 0 and
        ' Cells - 1 are drawn, reaching 1.2·|YScale| either side of the axis.
        If CheckBox20.Checked = True Then '片端波形
            GGx = LeftMargin + CellWidth * 0 : Bb = GGx
            Ll = YScale * 1.2 : Dd = -Ll : Ll = Ll + ThirdAxisY : Dd = Dd + ThirdAxisY
            ' GFFy and GGy give the ±YScale extent of the tracked-point markers drawn next.
            GFFy = ThirdAxisY + YScale : GGy = ThirdAxisY - YScale
            g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
            GGx = LeftMargin + CellWidth * (Cells - 1) : Bb = GGx
            g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)

            ' CheckBox21 tracks up to two cells, TextBox19 and TextBox21. Each gets a light guide
            ' at its rest position and a gray marker moved sideways by Acel2·FZ cells. Band1 is a
            ' Single, so it is rounded to an index for FZ but used unrounded for x.
            If CheckBox21.Checked = True Then
                Dim Band1 As Single
                Band1 = Val(TextBox19.Text)
                'グラフポイントの表示（縦線）
                If Val(TextBox19.Text) < Cells Then     '縦線
                    GGx = LeftMargin + CellWidth * Band1 : Bb = GGx
                    g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                    GGx = (LeftMargin + CellWidth * ((Band1) + Acel2 * FZ(Band1))) : Bb = GGx
                    g.DrawLine(GLineGray, GGx, GFFy, Bb, GGy)
                    If CheckBox22.Checked = True Then     '座標表示
                        ' The label sits 12 px per character plus 2 px to the left of the marker,
                        ' and 10 px above the guide top.
                        g.DrawString(TextBox22.Text, DrawFont, GBrushCharacter, GGx - TextBox22.Text.Length * 12 - 2, Ll - 10)
                    End If
                End If
                Band1 = Val(TextBox21.Text)
                If Band1 > 0 And Band1 < Cells Then     '縦線
                    GGx = LeftMargin + CellWidth * Band1 : Bb = GGx
                    g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                    GGx = (LeftMargin + CellWidth * ((Band1) + Acel2 * FZ(Band1))) : Bb = GGx
                    g.DrawLine(GLineGray, GGx, GFFy, Bb, GGy)
                    If CheckBox22.Checked = True Then     '座標表示
                        g.DrawString(TextBox23.Text, DrawFont, GBrushCharacter, GGx - TextBox23.Text.Length * 12 - 2, Ll - 10)
                    End If
                End If
            End If
        End If

        ' CheckBox24 uses the 20-pt font at a y offset taken from TextBox27. Otherwise the 12-pt
        ' font is drawn at the top-left corner.
        If CheckBox24.Checked = True Then
            g.DrawString("t=dt*0", DrawFont2, GBrushCharacter, 0, Val(TextBox27.Text), DrawFormat)
        Else
            g.DrawString("t=dt*0", DrawFont, GBrushCharacter, 0, 0, DrawFormat)
        End If

        PictureBox1.Image = bm

        '////////////////////////////////End Disp////////////////////////////////

        '計算はじまり
        If Button1.BackColor <> Color.Green Then
            ' A green Button1 means stopped. The loop runs only when the button is not green at
            ' entry, and ends when it turns green or on overflow.
            Do
                ' DoEvents lets button clicks, check-box changes and text edits take effect
                ' between steps. Without it the form could not stop or pause the run.
                Application.DoEvents()
                ' The frame drawn during the previous pass is handed to PictureBox1 here, so the
                ' capture below saves the previous step's picture.
                PictureBox1.Image = bm
                ' CopyFromScreen grabs whatever is on screen in that rectangle. The rectangle is
                ' the form position plus the PictureBox position plus fixed offsets, so the window
                ' must be visible and uncovered for the frame to show the plot.
                If CheckBox25.Checked = True Then
                    Dim x, y, width, height As Integer
                    x = Me.Left + PictureBox1.Left + 9
                    y = Me.Top + PictureBox1.Top + 31
                    width = PictureBox1.Width - 2 - 5
                    height = PictureBox1.Height - 2
                    Try
                        Dim r As New Rectangle(x, y, width, height)
                        Dim img As Image = CaptureImage(r)
                        'ファイル名に通し番号を4桁で付加する
                        FrameFile = AnimeFileName & "dt" & Format(Times, "0000") & ".Jpg"
                        img.Save(FrameFile, ImageFormat.Jpeg)
                        img.Dispose()
                    Catch ex As Exception

                    End Try
                End If
                ' Recomputed each step so a change to TextBox29 rescales the plot while running.
                ' Acel3 carries YScale's negative sign.
                Acel3 = CSng(Val(TextBox29.Text)) * YScale

                ' Raw data covers only steps 0 to 99. Values are written before this pass's
                ' update, so row n holds the state after n steps, and row 0 is the starting
                ' profile.
                If Times < 100 Then
                    If CheckBox26.Checked = True Then       'Output Raw Data to RawData.csv
                        ' At step 0 the file is overwritten with a two-line title and a row of
                        ' cell indices 0 to Cells. Each later step appends one U row and one F
                        ' row. RawFileName is relative, so the file goes to the current directory.
                        If Times = 0 Then
                            RawDataText = "Raw Data from FDTD1" & vbCrLf & "U(dt*n) F(dt*n)" & vbCrLf & "X=,"
                            For MC = 0 To Cells
                                RawDataText = RawDataText & MC.ToString & ","
                            Next
                            RawDataText = RawDataText & vbCrLf
                            My.Computer.FileSystem.WriteAllText(RawFileName, RawDataText, False)
                        End If
                        RawDataText = "U(" & Times.ToString & "),"
                        For MC = 0 To Cells
                            RawDataText = RawDataText & UMZ(MC) & ","
                        Next
                        RawDataText = RawDataText & vbCrLf
                        RawDataText = RawDataText & "F(" & Times.ToString & "),"
                        For MC = 0 To Cells
                            RawDataText = RawDataText & FM1(MC) & ","
                        Next
                        RawDataText = RawDataText & vbCrLf
                        My.Computer.FileSystem.WriteAllText(RawFileName, RawDataText, True)     'Appends text to the end of a file
                    End If
                End If


                ' A green Button1 at this point means stop was requested during the last DoEvents.
                ' The button text is reset to the language of CltInfoTxt before the loop is left.
                If Button1.BackColor = Color.Green Then
                    Button1.BackColor = Color.Green
                    If CltInfoTxt = "ja" Then
                        Button1.Text = "開始"
                    Else
                        Button1.Text = "Start"
                    End If
                    ' Restores the left-end setting that CheckBox18 may have switched during the
                    ' run, so the next run starts with the user's choice.
                    CheckBox15.Checked = fLastLeft
                    Exit Do
                End If

                '///////////////////////////////指定回数停止処理///////////////////////////////////
                If CheckBox13.Checked = True Then
                    If InStr(TextBox14.Text, ":") <> 0 Then
                        ' Takes the text before the first colon, so "50:120" gives 50.
                        PauseStep = Val(Mid(TextBox14.Text, 1, InStr(TextBox14.Text, ":") - 1))
                    Else
                        PauseStep = Val(TextBox14.Text)
                    End If
                    If PauseStep = Times Then
                        If CltInfoTxt = "ja" Then
                            Button2.Text = "再開"
                        Else
                            Button2.Text = "Resume"
                        End If
                        If InStr(TextBox14.Text, ":") <> 0 Then
                            ' Drops the reached stop, so "50:120" becomes "120". Once no colon is
                            ' left, the next pause takes the single-number path.
                            TextBox14.Text = Mid(TextBox14.Text, InStr(TextBox14.Text, ":") + 1)
                            Button2.BackColor = Color.Yellow
                        Else
                            ' The InputBox is modal, so the run is held while it is open. Its
                            ' default is Times + PauseOffset; for example, step 50 with offset 10
                            ' proposes 60.
                            PauseOffset = Val(TextBox25.Text)
                            If CltInfoTxt = "ja" Then
                                NextStop = InputBox("次の停止回数を入力ください。" & vbCrLf & "キャンセルで次の停止せず続行します。", "次停止", Str(Times + PauseOffset), Me.Left + Button2.Left - 100, Me.Top + Button2.Top)
                            Else
                                NextStop = InputBox("Please input next pause point:", "Next Pause", Str(Times + PauseOffset), Me.Left + Button2.Left - 100, Me.Top + Button2.Top)
                            End If
                            ' Cancel returns an empty string and TextBox14 is left unchanged.
                            ' Times only grows, so that stop never matches again and the run
                            ' continues without pausing.
                            If NextStop <> "" Then
                                TextBox14.Text = NextStop
                            End If
                        End If
                    End If
                End If
                'ボタン２が押されるまで待つ
                Do While Button2.BackColor = Color.Yellow
                    Application.DoEvents()
                Loop
                ' Each pass waits here until bTimeResume becomes True and then clears it, so
                ' exactly one step runs per setting of the flag.
                Do Until bTimeResume = True
                    Application.DoEvents()
                Loop
                bTimeResume = False

                '///////////////////////指定回数停止処理（ここまで）///////////////////////////////

                If CheckBox11.Checked = True Then
                    g.Clear(Color.White)
                Else
                    g.Clear(ColorPicBack)
                End If
                '要素数にかかわらず、10pointデータまで表示の停止
                Times = Times + 1
                If Times > 10 Then CheckBox22.Checked = False

                '左固定解除
                If CheckBox18.Checked = True And Times = Cells Then
                    CheckBox15.Checked = True
                    CheckBox15.Refresh()
                End If

                If CheckBox24.Checked = True Then
                    g.DrawString("t=dt*" & Str(Times), DrawFont2, GBrushCharacter, 0, Val(TextBox27.Text), DrawFormat)
                Else
                    g.DrawString("t=dt*" & Str(Times), DrawFont, GBrushCharacter, 0, 0, DrawFormat)
                End If
                ' The legend text follows CltInfoTxt. Label positions are fixed pixel x values and
                ' do not scale with the picture width.
                If CltInfoTxt = "ja" Then
                    g.DrawString("P(F)圧力", DrawFont, GBrushPress, 140, 0, DrawFormat)
                    g.DrawString("dU/dt粒子速度", DrawFont, GBrushParticleVelocity, 220, 0, DrawFormat)
                    If CheckBox16.Checked = True Then g.DrawString("U(X)変位", DrawFont, GBrushDisplacment, 340, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("Q(V)電荷", DrawFont, GBrushPotential, 430, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("dQ/dt", DrawFont, GBrushPotential2, 510, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("≈ｴｺｰ", DrawFont, GBrushPotential1, 560, 0, DrawFormat)
                    If CheckBox28.Checked = True Then g.DrawString("総圧∝総歪∝電荷", DrawFont, GBrushTotalPressure, 430, 0, DrawFormat)
                Else
                    g.DrawString("P(F)Press.", DrawFont, GBrushPress, 140, 0, DrawFormat)
                    g.DrawString("dU/dtPrtclVlcty.", DrawFont, GBrushParticleVelocity, 220, 0, DrawFormat)
                    If CheckBox16.Checked = True Then g.DrawString("U(X)Dsplcmnt.", DrawFont, GBrushDisplacment, 340, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("Q(V)Charge", DrawFont, GBrushPotential, 450, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("dQ/dt~", DrawFont, GBrushPotential2, 545, 0, DrawFormat)
                    If CheckBox17.Checked = True Then g.DrawString("Echo", DrawFont, GBrushPotential1, 560, 0, DrawFormat)
                    If CheckBox28.Checked = True Then g.DrawString("Total Pressure∝Charge", DrawFont, GBrushTotalPressure, 450, 0, DrawFormat)
                End If
                '軸
                GGx = 0 : Bb = GGx + LeftMargin + Cells * CellWidth     '16pixel
                GFFy = PressAxisY : GGy = GFFy : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                GFFy = VelAxisY : GGy = GFFy : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)

                ' CheckBox28 draws the time axis for the mean-pressure trace along the third band,
                ' a marker at its start and a "time" label at its right end.
                If CheckBox28.Checked = True Then '全長軸
                    GGx = LeftMargin : Bb = CellWidth * Cells + GGx
                    GFFy = ThirdAxisY : GGy = GFFy : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                    GFFy = ThirdAxisY - YScale : GGy = ThirdAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, GGx, GGy)

                    g.DrawString("time", DrawFont, GBrushTotalPressure, LeftMargin + CellWidth * Cells, ThirdAxisY, DrawFormat)
                End If

                If CheckBox15.Checked = False Then  '左固定
                    GGx = LeftMargin : Bb = GGx
                    GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                    GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                End If
                If CheckBox4.Checked = False Then  '右固定
                    ' Inside the loop the right-end marker is drawn at the x of cell Cells.
                    GGx = LeftMargin + CellWidth * (Cells) : Bb = GGx
                    GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                    GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineLightGray, GGx, GFFy, Bb, GGy)
                End If
                If Ratio <> 1 Then
                    GGx = LeftMargin + CellWidth * Border : Bb = GGx
                    GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLineDarkGray, GGx, GFFy, Bb, GGy)
                    GFFy = VelAxisY - YScale : GGy = VelAxisY + YScale : g.DrawLine(GLineDarkGray, GGx, GFFy, Bb, GGy)
                End If
                If CheckBox17.Checked = True Then
                    GGx = LeftMargin + CellWidth * QStart : Bb = GGx
                    GFFy = PressAxisY - YScale : GGy = PressAxisY + YScale : g.DrawLine(GLinePotential, GGx, GFFy, Bb, GGy)
                    GGx = GGx + CellWidth * QLen : Bb = GGx : g.DrawLine(GLinePotential, GGx, GFFy, Bb, GGy)
                End If


                'U(i+1/2)=U(i)-1/2rho(F(i+1)-F(i))*dt
                'F(i+1/2)=F(i)-rho*E^2*(U(i+1)-U(i))*dt
                For i = 0 To Cells - 1
                    ' Leapfrog step: velocity is advanced from the old pressure first, and the
                    ' pressure update below then uses this new velocity. UMZ(i) sits between
                    ' FM1(i) and FM1(i+1). Swapping the two updates breaks this staggering. With
                    ' unit wave speed the scheme stays bounded only for Dt up to 1, and at Dt = 1
                    ' a pulse moves exactly one cell per step.
                    UMZ(i) = UMZ(i) - Dt * (FM1(i + 1) - FM1(i))
                Next
                ' An unchecked end box means a fixed end, so velocity is held at zero there. A
                ' checked box instead zeroes pressure at that end after the pressure update.
                ' Each end therefore always has exactly one of the two fields pinned.
                If CheckBox4.Checked = False Then UMZ(Cells) = 0 '右固定
                If CheckBox15.Checked = False Then UMZ(0) = 0     '左固定

                ' FZ sums velocity divided by Cells at every step, not multiplied by Dt. For
                ' example, with Cells = 200, a velocity of 1 held for 10 steps adds 0.05.
                For i = 0 To Cells
                    FZ(i) += UMZ(i) / Cells 'UV=∫Fdt
                Next

                ' Velocity, and displacement when CheckBox16 is on, is drawn for cells 1 to Cells
                ' - 2 with the segment for cell MC starting at MC·CellWidth. Cells 0, Cells - 1
                ' and Cells are not drawn.
                If Ratio <> 1 Then
                    For MC = 1 To Cells - 2
                        GGx = LeftMargin + MC * CellWidth : GFFy = GGx + CellWidth
                        If MC > Border Then
                            Bb = VelAxisY + UMZ(MC) * Acel3 * Ratio
                            GGy = VelAxisY + UMZ(MC + 1) * Acel3 * Ratio
                            g.DrawLine(GLineParticleVelocity, GGx, Bb, GFFy, GGy)
                            If CheckBox16.Checked = True Then
                                Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                                GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                                g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                            End If
                        Else
                            Bb = VelAxisY + UMZ(MC) * Acel3
                            GGy = VelAxisY + UMZ(MC + 1) * Acel3
                            g.DrawLine(GLineParticleVelocity, GGx, Bb, GFFy, GGy)
                            If CheckBox16.Checked = True Then
                                Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                                GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                                g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                            End If
                        End If
                    Next
                Else
                    For MC = 1 To Cells - 2
                        GGx = LeftMargin + MC * CellWidth : GFFy = GGx + CellWidth
                        Bb = VelAxisY + UMZ(MC) * Acel3
                        GGy = VelAxisY + UMZ(MC + 1) * Acel3
                        g.DrawLine(GLineParticleVelocity, GGx, Bb, GFFy, GGy)
                        If CheckBox16.Checked = True Then
                            Bb = VelAxisY + FZ(MC) * Acel3 * DisplacementScale
                            GGy = VelAxisY + FZ(MC + 1) * Acel3 * DisplacementScale
                            g.DrawLine(GLineDisplacment2, GGx, Bb, GFFy, GGy)
                        End If
                    Next
                End If

                ' Band2 = 0.2 is the share of pressure added to the beam's half-thickness Acel. In
                ' this band pressure makes the beam thicker or thinner, and displacement moves it
                ' sideways.
                If CheckBox20.Checked = True Then '片端波形
                    Dim Band1 As Single
                    Dim Band2 As Double
                    Band2 = 0.2
                    GGx = LeftMargin + CellWidth * 0 : Bb = GGx
                    Ll = YScale * 1.2 : Dd = -Ll : Ll = Ll + ThirdAxisY : Dd = Dd + ThirdAxisY
                    g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                    GGx = LeftMargin + CellWidth * (Cells - 1) : Bb = GGx
                    g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                    If CheckBox21.Checked = True Then
                        Band1 = Val(TextBox19.Text)
                        'グラフポイントの表示（縦線）
                        If Band1 < Cells Then     '縦線
                            ' Beam half-height is YScale·(Acel + 0.2·pressure), mirrored about
                            ' ThirdAxisY. Each point is also shifted sideways by Acel2·FZ cells. For
                            ' example, Acel = 0.5 and pressure 1 give 0.7·|YScale|.
                            GFFy = YScale * (Acel + FM1(Band1) * Band2)
                            GGy = -GFFy
                            GFFy = GFFy + ThirdAxisY
                            GGy = GGy + ThirdAxisY
                            GGx = LeftMargin + CellWidth * (Band1) : Bb = GGx
                            g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                            GGx = (LeftMargin + CellWidth * ((Band1) + Acel2 * FZ(Band1))) : Bb = GGx
                            g.DrawLine(GLineGray, GGx, GFFy, Bb, GGy)
                            If CheckBox22.Checked = True Then     '座標表示
                                g.DrawString(TextBox22.Text, DrawFont, GBrushCharacter, GGx - TextBox22.Text.Length * 12 - 2, Ll - 10)
                            End If
                        End If
                        Band1 = Val(TextBox21.Text)
                        If Band1 > 0 And Band1 < Cells Then     '縦線
                            GFFy = YScale * (Acel + FM1(Band1) * Band2)
                            GGy = -GFFy
                            GFFy = GFFy + ThirdAxisY
                            GGy = GGy + ThirdAxisY
                            GGx = LeftMargin + CellWidth * (Band1) : Bb = GGx
                            g.DrawLine(GLineLightGray, GGx, Ll, Bb, Dd)
                            GGx = (LeftMargin + CellWidth * ((Band1) + Acel2 * FZ(Band1))) : Bb = GGx
                            g.DrawLine(GLineGray, GGx, GFFy, Bb, GGy)
                            If CheckBox22.Checked = True Then     '座標表示
                                g.DrawString(TextBox23.Text, DrawFont, GBrushCharacter, GGx - TextBox23.Text.Length * 12 - 2, Ll - 10)
                            End If
                        End If
                    Else
                        '右固定時ビーム
                        GGx = LeftMargin + CellWidth * (0 + Acel2 * FZ(0)) : Bb = GGx
                        GFFy = YScale * (Acel + FM1(0) * Band2)
                        GGy = -GFFy
                        GFFy = GFFy + ThirdAxisY
                        GGy = GGy + ThirdAxisY
                        g.DrawLine(GLineBlack, GGx, GFFy, Bb, GGy)
                        GGx = LeftMargin + CellWidth * ((Cells - 1) + Acel2 * FZ(Cells - 1)) : Bb = GGx
                        GFFy = YScale * (Acel + FM1(Cells - 1) * Band2)
                        GGy = -GFFy
                        GFFy = GFFy + ThirdAxisY
                        GGy = GGy + ThirdAxisY
                        g.DrawLine(GLineBlack, GGx, GFFy, Bb, GGy)
                    End If

                    ' The top and bottom edges of the beam run from cell i to i + 1, and each
                    ' point is moved Acel2·FZ(i) cells sideways. For example, Acel2 = 2 with FZ =
                    ' 0.5 moves a point by one cell.
                    For i = 0 To Cells - 2
                        GGx = LeftMargin + CellWidth * (i + Acel2 * FZ(i))
                        Bb = LeftMargin + CellWidth * (i + 1 + Acel2 * FZ(i + 1))
                        GFFy = ThirdAxisY + YScale * (Acel + FM1(i) * Band2)
                        GGy = ThirdAxisY + YScale * (Acel + FM1(i + 1) * Band2)
                        g.DrawLine(GLineBlack, GGx, GFFy, Bb, GGy)
                        GFFy = ThirdAxisY - YScale * (Acel + FM1(i) * Band2)
                        GGy = ThirdAxisY - YScale * (Acel + FM1(i + 1) * Band2)
                        g.DrawLine(GLineBlack, GGx, GFFy, Bb, GGy)
                    Next
                End If
                'F(i+1/2)=F(i)-rho*E^2*(U(i+1)-U(i))*dt
                For i = 1 To Cells
                    FM1(i) = FM1(i) - Dt * (UMZ(i) - UMZ(i - 1))
                Next
                If CheckBox4.Checked = True Then FM1(Cells) = 0 '右固定
                If CheckBox15.Checked = True Then FM1(0) = 0 '左固定

                dp = Val(TextBox28.Text)
                ' FDSum keeps the mean pressure over all Cells + 1 cells, one entry per step, for
                ' the first TextBox28 × Cells steps. It was sized to exactly that count plus one.
                ' Each step advances CellWidth·Dt/dp pixels: with dp = 2, Cells = 200 and Dt = 1, the
                ' 400 steps span 200 cells of width.
                If CheckBox28.Checked = True Then
                    Dim SumSteps As Integer
                    SumSteps = Val(TextBox28.Text) * Cells
                    ' Only the first SumSteps steps are stored, and FDSum(Times) is filled by
                    ' adding each cell's share.
                    If Times < SumSteps Then
                        For i = 0 To Cells
                            FDSum(Times) += FM1(i) / (Cells + 1)
                        Next
                    End If
                    ' Draws only the steps stored so far. The loop needs at least three entries to
                    ' draw a segment, since it runs from 1 to SumSteps - 2.
                    If Times < SumSteps Then
                        SumSteps = Times
                    End If
                    For i = 1 To SumSteps - 2
                        Bb = LeftMargin + i / dp * CellWidth * Dt
                        GGx = Bb + 1 / dp * CellWidth * Dt
                        GFFy = ThirdAxisY + FDSum(i) * Acel3
                        GGy = ThirdAxisY + FDSum(i + 1) * Acel3
                        g.DrawLine(GLineTotalPressure, Bb, GFFy, GGx, GGy)
                    Next
                End If


                ' FZp(Times) is the mean pressure over the QLen + 1 cells starting at QStart. The
                ' clamp on QStart and QLen at the top keeps this window inside the array.
                If CheckBox17.Checked = True Then
                    ' The loop bounds are Doubles, and they are rounded when assigned to the
                    ' Integer counter i. FZp(Times) starts at 0 and is filled just once, at this
                    ' step.
                    For i = QStart To QStart + QLen
                        FZp(Times) += FM1(i) / (QLen + 1)
                    Next
                    ' Steps before ddx are not drawn. The trace starts at the left margin and
                    ' moves CellWidth·Dt pixels per step.
                    If Times > ddx + 1 Then
                        For i = ddx To Times - 1
                            Bb = LeftMargin + (i - ddx) * CellWidth * Dt
                            GGx = Bb + CellWidth * Dt
                            GFFy = PressAxisY + FZp(i) * Acel3
                            GGy = PressAxisY + FZp(i + 1) * Acel3
                            g.DrawLine(GLinePotential, Bb, GFFy, GGx, GGy)
                            ' The guards keep i - 2 and i - 6 at 1 or more. This curve is the
                            ' one-step change of the charge scaled by QLen / 3. The next one is
                            ' the five-step change scaled by QLen / 24.
                            If i > 2 Then   '2Pixel以降
                                GFFy = PressAxisY + QLen * (FZp(i - 1) - FZp(i - 2)) * Acel3 / 3
                                GGy = PressAxisY + QLen * (FZp(i) - FZp(i - 1)) * Acel3 / 3
                                g.DrawLine(GLinePotential2, Bb, GFFy, GGx, GGy)
                            End If
                            If i > 6 Then   '6Pixel以降
                                GFFy = PressAxisY + QLen * (FZp(i - 1) - FZp(i - 6)) / 12 * Acel3 / 2
                                GGy = PressAxisY + QLen * (FZp(i) - FZp(i - 5)) / 12 * Acel3 / 2
                                g.DrawLine(GLinePotential1, Bb, GFFy, GGx, GGy)
                            End If
                        Next
                    End If
                End If

                ' Pressure is drawn after its update, so each frame shows the new pressure beside
                ' the velocity used to compute it.
                If Ratio <> 1 Then
                    For MC = 1 To Cells - 2
                        GGx = LeftMargin + (MC + 1) * CellWidth : GFFy = GGx + CellWidth
                        If MC > Border Then              'Pressure
                            Bb = PressAxisY + FM1(MC) * Acel3 / Ratio
                            GGy = PressAxisY + FM1(MC + 1) * Acel3 / Ratio
                        Else
                            Bb = PressAxisY + FM1(MC) * Acel3
                            GGy = PressAxisY + FM1(MC + 1) * Acel3
                        End If
                        ' Subtracting CellWidth puts each pressure point at MC·CellWidth, the same x as
                        ' the velocity drawn above.
                        g.DrawLine(GLinePress, GGx - CellWidth, Bb, GFFy - CellWidth, GGy)
                    Next
                Else
                    For MC = 1 To Cells - 2
                        GGx = LeftMargin + (MC + 1) * CellWidth : GFFy = GGx + CellWidth
                        Bb = PressAxisY + FM1(MC) * Acel3
                        GGy = PressAxisY + FM1(MC + 1) * Acel3
                        g.DrawLine(GLinePress, GGx - CellWidth, Bb, GFFy - CellWidth, GGy)
                    Next
                End If

                ' Both fields are multiplied by H once per step. H = 1 leaves them unchanged, and
                ' H = 0.99 cuts the amplitude to about 0.366 after 100 steps.
                If RadioButton3.Checked = True Then
                    For i = 0 To Cells
                        UMZ(i) = H * UMZ(i)
                        FM1(i) = H * FM1(i)
                    Next
                End If
                ' CheckBox27 selects the five-cell spread, which works from copies. Otherwise the
                ' three-cell spread works in place.
                If RadioButton4.Checked = True Then
                    If CheckBox27.Checked = True Then
                        ' Spreads from copies of the pre-step fields. The centre cell keeps 1 -
                        ' 2·Source of its old value. Cells one away receive 0.7·Source and cells
                        ' two away 0.3·Source. A Source above 0.5 makes the centre share negative.
                        Array.Copy(UMZ, 0, UMZCopy, 0, Cells + 1) 'UMZ⇒UMZCopy
                        Array.Copy(FM1, 0, FM1Copy, 0, Cells + 1) 'FM1⇒FM1Copy
                        Array.Clear(UMZ, 0, Cells + 1)
                        Array.Clear(FM1, 0, Cells + 1)
                        For i = 0 To Cells
                            ' Cell 0 sends its two left-hand shares to the right, so cell 1 gets
                            ' 1.4·Source and cell 2 gets 0.6·Source, and the total is still
                            ' conserved. The plain assignment to cell 0 is valid only because cell
                            ' 0 is visited first, before cell 1 adds into it.
                            If i = 0 Then
                                UMZ(2) += 0.3 * Source * UMZCopy(0)
                                UMZ(1) += 0.7 * Source * UMZCopy(0)
                                UMZ(1) += 0.7 * Source * UMZCopy(0)
                                UMZ(2) += 0.3 * Source * UMZCopy(0)
                                UMZ(i) = (1 - 2 * Source) * UMZCopy(0)
                                FM1(2) += 0.3 * Source * FM1Copy(0)
                                FM1(1) += 0.7 * Source * FM1Copy(0)
                                FM1(1) += 0.7 * Source * FM1Copy(0)
                                FM1(2) += 0.3 * Source * FM1Copy(0)
                                FM1(0) = (1 - 2 * Source) * FM1Copy(0)

                            ElseIf i = 1 Then
                                UMZ(1) += 0.3 * Source * UMZCopy(1)
                                UMZ(0) += 0.7 * Source * UMZCopy(1)
                                UMZ(2) += 0.7 * Source * UMZCopy(1)
                                UMZ(3) += 0.3 * Source * UMZCopy(1)
                                UMZ(1) += (1 - 2 * Source) * UMZCopy(1)
                                FM1(1) += 0.3 * Source * FM1Copy(1)
                                FM1(0) += 0.7 * Source * FM1Copy(1)
                                FM1(2) += 0.7 * Source * FM1Copy(1)
                                FM1(3) += 0.3 * Source * FM1Copy(1)
                                FM1(1) += (1 - 2 * Source) * FM1Copy(1)

                            ElseIf i = Cells - 1 Then
                                UMZ(Cells - 3) += 0.3 * Source * UMZCopy(Cells - 1)
                                UMZ(Cells - 2) += 0.7 * Source * UMZCopy(Cells - 1)
                                UMZ(Cells) += 0.7 * Source * UMZCopy(Cells - 1)
                                UMZ(Cells - 1) += 0.3 * Source * UMZCopy(Cells - 1)
                                UMZ(Cells - 1) += (1 - 2 * Source) * UMZCopy(Cells - 1)
                                FM1(Cells - 3) += 0.3 * Source * FM1Copy(Cells - 1)
                                FM1(Cells - 2) += 0.7 * Source * FM1Copy(Cells - 1)
                                FM1(Cells) += 0.7 * Source * FM1Copy(Cells - 1)
                                FM1(Cells - 1) += 0.3 * Source * FM1Copy(Cells - 1)
                                FM1(Cells - 1) += (1 - 2 * Source) * FM1Copy(Cells - 1)

                            ElseIf i = Cells Then
                                UMZ(Cells - 2) += 0.3 * Source * UMZCopy(Cells)
                                UMZ(Cells - 1) += 0.7 * Source * UMZCopy(Cells)
                                UMZ(Cells - 1) += 0.7 * Source * UMZCopy(Cells)
                                UMZ(Cells - 2) += 0.3 * Source * UMZCopy(Cells)
                                UMZ(Cells) += (1 - 2 * Source) * UMZCopy(Cells)
                                FM1(Cells - 2) += 0.3 * Source * FM1Copy(Cells)
                                FM1(Cells - 1) += 0.7 * Source * FM1Copy(Cells)
                                FM1(Cells - 1) += 0.7 * Source * FM1Copy(Cells)
                                FM1(Cells - 2) += 0.3 * Source * FM1Copy(Cells)
                                FM1(Cells) += (1 - 2 * Source) * FM1Copy(Cells)
                            Else
                                ' For example, Source = 0.1 and a lone value of 1 give 0.07 to
                                ' each neighbour, 0.03 to each cell two away and 0.8 left in the
                                ' centre, a total of 1. This branch covers cells 2 to Cells - 2,
                                ' which needs Cells of at least 4.
                                UMZ(i - 2) += 0.3 * Source * UMZCopy(i)
                                UMZ(i - 1) += 0.7 * Source * UMZCopy(i)
                                UMZ(i + 1) += 0.7 * Source * UMZCopy(i)
                                UMZ(i + 2) += 0.3 * Source * UMZCopy(i)
                                UMZ(i) += (1 - 2 * Source) * UMZCopy(i)
                                FM1(i - 2) += 0.3 * Source * FM1Copy(i)
                                FM1(i - 1) += 0.7 * Source * FM1Copy(i)
                                FM1(i + 1) += 0.7 * Source * FM1Copy(i)
                                FM1(i + 2) += 0.3 * Source * FM1Copy(i)
                                FM1(i) += (1 - 2 * Source) * FM1Copy(i)
                            End If
                        Next
                    Else
                        '従来の方法
                        For i = 0 To Cells
                            ' Each end keeps 1 - Source and gives Source to its only neighbour, so
                            ' the end total is conserved.
                            If i = 0 Then
                                UMZ(1) += Source * UMZ(0)
                                UMZ(0) = (1 - Source) * UMZ(0)
                                FM1(1) += Source * FM1(0)
                                FM1(0) = (1 - Source) * FM1(0)

                            ElseIf i = Cells Then
                                UMZ(Cells - 1) += Source * UMZ(Cells)
                                UMZ(Cells) = (1 - Source) * UMZ(Cells)
                                FM1(Cells - 1) += Source * FM1(Cells)
                                FM1(Cells) = (1 - Source) * FM1(Cells)
                            Else
                                UMZ(i - 1) += Source * UMZ(i)
                                UMZ(i + 1) += Source * UMZ(i)
                                UMZ(i) = (1 - 2 * Source) * UMZ(i)
                                FM1(i - 1) += Source * FM1(i)
                                FM1(i + 1) += Source * FM1(i)
                                FM1(i) = (1 - 2 * Source) * FM1(i)
                            End If
                        Next
                    End If

                End If
                For i = 0 To Cells
                    ' The limits are 20000 for pressure and velocity and 200000 for displacement.
                    ' Passing any of them turns Button1 green, shows a message and jumps past both
                    ' loops to EndCalc.
                    If Abs(FM1(i)) > 20000 Or Abs(UMZ(i)) > 20000 Or Abs(FZ(i)) > 200000 Then
                        Button1.BackColor = Color.Green
                        Button1.Text = "開始"
                        MsgBox("計算最大値を超えました。", MsgBoxStyle.OkOnly, "注意")
                        GoTo EndCalc

                    End If
                Next
            Loop
        End If

EndCalc:
        ' Both the normal stop, which falls out of the loop, and the overflow jump reach this
        ' line, so bOnCalc is cleared on every exit.
        bOnCalc = False
    End Sub

    ''' <summary>
    ''' Steps held by the charge trace FZp; nothing stops a run at this count.
    ''' </summary>
    Const iMaxDataNo As Integer = 100000
    ''' <summary>
    ''' A relative name, so the raw data file is written to the process's current directory.
    ''' </summary>
    Const RawFileName As String = "RawData.csv"

    ''' <summary>
    ''' Copies the screen rectangle r into a new image, for frame export.
    ''' </summary>
    Private Function CaptureImage(ByVal r As Rectangle) As Image
        ' The bitmap has the rectangle's size. The caller owns the returned image and must dispose
        ' it, as the frame export does.
        Dim bm As New Bitmap(r.Width, r.Height)
        Using g As Graphics = Graphics.FromImage(bm)
            ' Copies screen pixels from r.Location into the bitmap at its origin. Using disposes
            ' the Graphics but not the bitmap it drew into.
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
        End Using
        Return bm
    End Function
#End Region
End Class
