' Lets the user pick a NACA four-digit section or one of the five-digit 210–250 mean lines, sets
' thickness and camber, and rebuilds the current airfoil's coordinates after each change. The form
' reads and writes values shared with the rest of the program: the thickness, camber and
' mean-line-type globals, plus the current airfoil's header, file name and point arrays. The load
' handler first snapshots the airfoil, then calls Calculate. Every control handler updates the
' globals and calls Calculate again, which redraws the preview and copies it to the clipboard.
' Update keeps the new points, while Cancel writes the snapshot back.
Option Strict Off
Option Explicit On

Friend Class frmNACAGenerate4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Snapshot of the current airfoil, taken on load so that Cancel_Click can restore it.
    ''' </summary>
    Dim Foil_Data_Count_Save As Integer
    Dim Header_Save, Data_File_Save As String
    Dim Air_Foil_Data_X_Save(250) As Double
    Dim Air_Foil_Data_Y_Save(250) As Double
    Dim i As Integer

    ''' <summary>
    ''' Shows the last preview, which Calculate left on the clipboard, as the picture box image,
    ''' then opens the help page from the Help folder.
    ''' </summary>
    Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
        ShellExecute(0, vbNullString, "HelpNaca4.htm", vbNullString, Current_Directory + "Help\", vbNormalFocus)
    End Sub

    ''' <summary>
    ''' Copies the airfoil into the snapshot, sets the labels and bars from the globals, selects the
    ''' mean-line option from NACA_Type, and then builds the first preview.
    ''' </summary>
    Public Sub frmNACAGenerate4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo Form_Load_Error

        Header_Save = Header(Airfoil) : Data_File_Save = Data_File(Airfoil)
        Foil_Data_Count_Save = Foil_Data_Count(Airfoil)

        ' The snapshot arrays take indices up to 250, so this copy expects Foil_Data_Count to be
        ' 250 or less.
        For i = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X_Save(i) = Air_Foil_Data_X(i, Airfoil)
            Air_Foil_Data_Y_Save(i) = Air_Foil_Data_Y(i, Airfoil)
        Next i

        Me.Top = Form1.Top + 20
        Me.Left = Form1.Left + 20

        Thickness.Text = "Maximum thickness: " & FormatNumber(NACA_Thickness, 1) & " Percent of chord"

        MaxMean.Text = "Maximum displacement: " & FormatNumber(NACA_MaxMean, 2)
        MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)

        ' Bar units are tenths of a percent for thickness and position, and hundredths for camber:
        ' 12 percent gives 120, camber 2 gives 200, and position 40 gives 400.
        Thickness_Bar.Value = System.Math.Round(NACA_Thickness * 10)
        MaxMean_Bar.Value = System.Math.Round(NACA_MaxMean * 100)
        MaxMeanPos_Bar.Value = System.Math.Round(NACA_MaxMeanPosition * 10)

        ' The values 210 through 250 select a fixed five-digit mean line, which turns off the
        ' camber controls. Any other value, such as the 4 set by FourDigit_Click, selects the
        ' four-digit option.
        If NACA_Type = 210 Then
            MeanLine210.Checked = True
            MaxMean_Bar.Enabled = False
            MaxMeanPos_Bar.Enabled = False
            MaxMean.Text = ""
            MaxMeanPosition.Text = ""
        ElseIf NACA_Type = 220 Then
            MeanLine220.Checked = True
            MaxMean_Bar.Enabled = False
            MaxMeanPos_Bar.Enabled = False
            MaxMean.Text = ""
            MaxMeanPosition.Text = ""
        ElseIf NACA_Type = 230 Then
            MeanLine230.Checked = True
            MaxMean_Bar.Enabled = False
            MaxMeanPos_Bar.Enabled = False
            MaxMean.Text = ""
            MaxMeanPosition.Text = ""
        ElseIf NACA_Type = 240 Then
            MeanLine240.Checked = True
            MaxMean_Bar.Enabled = False
            MaxMeanPos_Bar.Enabled = False
            MaxMean.Text = ""
            MaxMeanPosition.Text = ""
        ElseIf NACA_Type = 250 Then
            MeanLine250.Checked = True
            MaxMean_Bar.Enabled = False
            MaxMeanPos_Bar.Enabled = False
            MaxMean.Text = ""
            MaxMeanPosition.Text = ""
        Else
            FourDigit.Checked = True
            MaxMean_Bar.Enabled = True
            MaxMeanPos_Bar.Enabled = True
        End If

        Calculate()

        Exit Sub

Form_Load_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Builds a 51-point closed outline from the radio buttons and the thickness and camber
    ''' globals. It names the section, stores the points chord-scaled into the current airfoil, then
    ''' draws the outline and the mean line into a buffer. That buffer goes to the picture box and
    ''' to the clipboard.
    ''' </summary>
    Private Sub Calculate()
        Dim drawPen As Pen
        Dim bmp As Bitmap
        Dim theta_m, theta As Double
        Dim Context As BufferedGraphicsContext
        Dim DL As BufferedGraphics
        Dim temp As Double
        Dim Thickness, Half_Thickness, Mean_Line_Max_Position, Mean_Line_Max As Double
        ' This local hides the form-level NACA_Type. Here it holds only the five-digit mean-line
        ' coefficient assigned below, and it stays 0 for four-digit sections.
        Dim NACA_Type As Double
        Dim pX_Lower(46), pX_Upper(91), pY_Lower(46), pY_Upper(91) As Double
        Dim X_1, Y_1, X_2, Y_2 As Integer
        Dim pen As SolidBrush

        pen = New SolidBrush(System.Drawing.Color.White)

        drawPen = New Pen(System.Drawing.Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)

        Context = BufferedGraphicsManager.Current
        DL = Context.Allocate(Form1.Big_Picture.CreateGraphics, Form1.Big_Picture.DisplayRectangle)

        DL.Graphics.FillRectangle(pen, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))

        On Error GoTo Calculate_Error

        Form1.Big_Picture.Refresh()

        ' The globals are in percent. For example, NACA_Thickness 12 becomes 0.12 and
        ' NACA_MaxMeanPosition 40 becomes 0.4.
        Thickness = NACA_Thickness / 100.0#
        Mean_Line_Max = NACA_MaxMean / 100.0#
        Mean_Line_Max_Position = NACA_MaxMeanPosition / 100.0#

        If FourDigit.Checked Then
            Header(Airfoil) = "NACA "
            ' A digit gets parentheses only when it has a fractional part. The 0.000001 nudge
            ' stops values such as 0.29 × 100 = 28.9999… from truncating one too low. Camber 2.5
            ' gives "(2.50)", while camber 2 with position 40 gives "NACA 24".
            If Mean_Line_Max * 100 - Int((Mean_Line_Max + 0.000001) * 100) > 0.00999 Then
                Header(Airfoil) = Header(Airfoil) & "(" & FormatNumber(Mean_Line_Max * 100, 2) & ")"
            Else
                Header(Airfoil) = Header(Airfoil) & FormatNumber(Mean_Line_Max * 100, 0)
            End If
            If Mean_Line_Max_Position * 10 - Int((Mean_Line_Max_Position + 0.000001) * 10) > 0.00999 Then
                Header(Airfoil) = Header(Airfoil) & "(" & FormatNumber(Mean_Line_Max_Position * 10, 2) & ")"
            Else
                Header(Airfoil) = Header(Airfoil) & FormatNumber(Mean_Line_Max_Position * 10, 0)
            End If
        Else
            ' Fixed five-digit settings. Mean_Line_Max serves as the mean line's transition point,
            ' and the local NACA_Type as its scale factor. Mean_Line_Max_Position is set but not
            ' used in the formulas below.
            If MeanLine210.Checked Then
                Mean_Line_Max = 0.058
                Mean_Line_Max_Position = 0.05
                NACA_Type = 361.4#
                Header(Airfoil) = "NACA 210"
            ElseIf MeanLine220.Checked Then
                Mean_Line_Max = 0.126
                Mean_Line_Max_Position = 0.1
                NACA_Type = 51.64#
                Header(Airfoil) = "NACA 220"
            ElseIf MeanLine230.Checked Then
                Mean_Line_Max = 0.2025
                Mean_Line_Max_Position = 0.15
                NACA_Type = 15.957#
                Header(Airfoil) = "NACA 230"
            ElseIf MeanLine240.Checked Then
                Mean_Line_Max = 0.29
                Mean_Line_Max_Position = 0.2
                NACA_Type = 6.643#
                Header(Airfoil) = "NACA 240"
            ElseIf MeanLine250.Checked Then
                Mean_Line_Max = 0.391
                Mean_Line_Max_Position = 0.25
                NACA_Type = 3.23#
                Header(Airfoil) = "NACA 250"
            End If
        End If

        ' Thickness 12 appends "12", so the 230 line yields "NACA 23012". Thickness 12.5 appends
        ' "(12.5)", and 5 appends "05".
        If System.Math.Abs(Int((Thickness + 0.0001) * 100) - (Thickness * 100)) > 0.0001 Then
            Header(Airfoil) = Header(Airfoil) & "(" & FormatNumber(Thickness * 100, 1) & ")"
        Else
            Header(Airfoil) = Header(Airfoil) & Format(Thickness * 100, "00")
        End If

        Data_File(Airfoil) = Header(Airfoil) & ".dat"

        Name_Label.Text = Header(Airfoil)

        ' Layout: point 1 and point 51 are the trailing edge at (1,0), and point 26 is the leading
        ' edge at (0,0). Points 2 to 25 run along the lower surface from near the trailing edge to
        ' near the leading edge. Points 27 to 50 run along the upper surface back to the trailing
        ' edge.
        Foil_Data_Count(Airfoil) = 51

        pX_Upper(1) = 1
        pY_Upper(1) = 0

        pX_Upper(51) = 1
        pY_Upper(51) = 0

        pX_Upper(26) = 0
        pY_Upper(26) = 0

        ' pX_Lower and pY_Lower hold the mean line itself. Index 1 is the leading edge, and each
        ' pass fills one more station up to index 25.
        pX_Lower(1) = 0
        pY_Lower(1) = 0

        temp = 0

        Dim i As Integer
        Dim index As Integer
        Dim index2 As Integer
        index = 25
        index2 = 27
        Dim index3 As Integer
        index3 = 2

        ' Cosine spacing packs stations near both edges. At k=1, x = (cos 187.2° + 1)/2 ≈ 0.0039,
        ' and at k=24, x ≈ 0.9961. The value k=25 would land exactly at x=1, which is why the
        ' fixed trailing-edge points cover it.
        For k As Integer = 1 To 24
            pX_Lower(index3) = (System.Math.Cos((180.0# + k * 7.2) * Pi / 180.0#) + 1.0#) / 2.0#
            Half_Thickness = Thickness_Profile(pX_Lower(index3), Thickness)
            If FourDigit.Checked Then
                ' When the position is 0 (zero camber), x < p is never true. The aft formula then
                ' divides by (1 - 0)² rather than by 0.
                If pX_Lower(index3) < Mean_Line_Max_Position Then
                    pY_Lower(index3) = Mean_Line_Max * (2 * Mean_Line_Max_Position * pX_Lower(index3) - pX_Lower(index3) ^ 2) / Mean_Line_Max_Position ^ 2
                    theta_m = 2 * Mean_Line_Max * (Mean_Line_Max_Position - pX_Lower(index3)) / Mean_Line_Max_Position ^ 2
                Else
                    pY_Lower(index3) = Mean_Line_Max * (1 - 2 * Mean_Line_Max_Position + 2 * Mean_Line_Max_Position * pX_Lower(index3) - pX_Lower(index3) ^ 2) / (1 - Mean_Line_Max_Position) ^ 2
                    theta_m = 2 * Mean_Line_Max * (Mean_Line_Max_Position - pX_Lower(index3)) / (1 - Mean_Line_Max_Position) ^ 2
                End If
            Else
                ' Five-digit cubic forward of the transition point, and a straight line to the
                ' trailing edge behind it. The theta_m values are the slopes of these curves.
                If pX_Lower(index3) < Mean_Line_Max Then
                    pY_Lower(index3) = NACA_Type * (pX_Lower(index3) ^ 3 - 3 * Mean_Line_Max * pX_Lower(index3) ^ 2 + Mean_Line_Max ^ 2 * (3 - Mean_Line_Max) * pX_Lower(index3)) / 6
                    theta_m = NACA_Type * (3 * pX_Lower(index3) ^ 2 - 6 * Mean_Line_Max * pX_Lower(index3) + Mean_Line_Max ^ 2 * (3 - Mean_Line_Max)) / 6
                Else
                    pY_Lower(index3) = NACA_Type * Mean_Line_Max ^ 3 * (1 - pX_Lower(index3)) / 6
                    theta_m = -NACA_Type * Mean_Line_Max ^ 3 / 6
                End If
            End If

            ' Form1.ATAN3 receives the rise and the run of a step with slope theta_m. The run is
            ' measured from the previous station, which is held in temp and starts at 0.
            theta = Form1.ATAN3(CDbl(theta_m * (pX_Lower(index3) - temp)), pX_Lower(index3) - temp)

            ' Each station yields two points at right angles to the mean line, one half thickness
            ' away. The upper point goes to index2, which counts up from 27, and the lower point
            ' goes to index, which counts down from 25.
            pX_Upper(index2) = pX_Lower(index3) - Half_Thickness * System.Math.Sin(theta)
            pX_Upper(index) = pX_Lower(index3) + Half_Thickness * System.Math.Sin(theta)

            pY_Upper(index2) = pY_Lower(index3) + Half_Thickness * System.Math.Cos(theta)
            pY_Upper(index) = pY_Lower(index3) - Half_Thickness * System.Math.Cos(theta)

            temp = pX_Lower(index3)

            index -= 1
            index2 += 1
            index3 += 1

        Next k

        ' Finds the chordwise extent of the outline. Offsets near the leading edge can push x
        ' below 0.
        Dim Max, Min As Double
        Max = pX_Upper(1)
        Min = pX_Upper(1)
        For i = 2 To Foil_Data_Count(Airfoil)
            If Max < pX_Upper(i) Then Max = pX_Upper(i)
            If Min > pX_Upper(i) Then Min = pX_Upper(i)
        Next i
        ' Rescales only when both ends differ from 0 and 1. For example, with Max = 1.002 and Min
        ' = -0.004, the range is 1.006. Then x becomes (x + 0.004)/1.006 and y becomes y/1.006,
        ' which keeps the shape's proportions.
        If (Max <> 1.0#) And (Min <> 0) Then
            For i = 1 To Foil_Data_Count(Airfoil)
                pX_Upper(i) = (pX_Upper(i) / (Max - Min)) - (Min / (Max - Min) _
                            )
                pY_Upper(i) = pY_Upper(i) / (Max - Min)
            Next i
        End If
        ' Stored coordinates are centred on mid-chord, from -Chord/2 to +Chord/2.
        For i = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(i, Airfoil) = (pX_Upper(i) - 0.5) * Chord(Airfoil)
            Air_Foil_Data_Y(i, Airfoil) = pY_Upper(i) * Chord(Airfoil)
        Next i

        ' Screen mapping: unit chord spans 95% of the picture width, centred across it, with the
        ' chord line three quarters of the way down.
        Scale_Factor = System.Math.Round(0.95 * Form1.Big_Picture.Width)
        Center_X = System.Math.Round(Form1.Big_Picture.Width / 2.0#)
        Center_Y = System.Math.Round(3 * Form1.Big_Picture.Height / 4.0#)
        ' Form1.Airfoil_Draw draws into the same buffer before the mean line is overlaid on it.
        Call Form1.Airfoil_Draw(0, DL)

        ' The mean line is drawn as 24 segments through stations 1 to 25. Y is negated because
        ' screen coordinates grow downward.
        X_1 = System.Math.Round((pX_Lower(1) - 0.5) * Scale_Factor + Center_X)
        Y_1 = System.Math.Round(-pY_Lower(1) * Scale_Factor + Center_Y)

        For j As Integer = 2 To 25
            X_2 = System.Math.Round((pX_Lower(j) - 0.5) * Scale_Factor + Center_X)
            Y_2 = System.Math.Round(-pY_Lower(j) * Scale_Factor + Center_Y)
            DL.Graphics.DrawLine(drawPen, X_1, Y_1, X_2, Y_2)
            X_1 = X_2
            Y_1 = Y_2

        Next j
        ' The same buffer is rendered twice: once to the picture box and once into a bitmap 10
        ' pixels smaller in each direction. That bitmap replaces the clipboard contents and is
        ' read back by mnuHelp_Click.
        DL.Render(Form1.Big_Picture.CreateGraphics)
        bmp = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
        My.Computer.Clipboard.Clear()
        Using g As Graphics = Graphics.FromImage(bmp)
            DL.Render(g)
            My.Computer.Clipboard.SetImage(bmp)
        End Using
        DL.Dispose()
        pen.Dispose()
        drawPen.Dispose()
        Exit Sub
Calculate_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' NACA four-digit half-thickness distribution, scaled by T/0.2. For example, at X = 0.3 with T
    ''' = 0.12, the polynomial is about 0.1000, so the result is about 0.060, half of the 12 percent
    ''' thickness. At X = 1 it leaves about 0.0105·T, but Calculate pins the trailing-edge points at
    ''' y = 0.
    ''' </summary>
    Private Function Thickness_Profile(ByRef X As Double, ByRef T As Double) As Double
        On Error GoTo Thickness_Profile_Error

        Return (0.2969 * X ^ 0.5 - 0.126 * X - 0.3516 * X ^ 2 + 0.2843 * X ^ 3 - 0.1015 * X ^ 4) * T / 0.2

' An error jumps here and ends the function without a value, so it returns 0.
Thickness_Profile_Error:

    End Function

    ''' <summary>
    ''' Turns the camber controls back on, reloads their labels and bar positions from the globals,
    ''' and sets NACA_Type to 4 so that a later load selects the four-digit option.
    ''' </summary>
    Private Sub FourDigit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FourDigit.Click
        On Error GoTo Four_Digit_Error

        MaxMean_Bar.Enabled = True
        MaxMeanPos_Bar.Enabled = True
        MaxMean.Text = "Maximum displacement: " & FormatNumber(NACA_MaxMean, 2)
        MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)
        MaxMean_Bar.Value = System.Math.Round(NACA_MaxMean * 100)
        MaxMeanPos_Bar.Value = System.Math.Round(NACA_MaxMeanPosition * 10)

        NACA_Type = 4

        Call Calculate()

        Exit Sub

Four_Digit_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Each mean-line handler follows the same pattern. It clears and disables the camber controls,
    ''' records its type code for the next load, and rebuilds. Calculate reads the checked option,
    ''' not this code.
    ''' </summary>
    Private Sub MeanLine210_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine210.Click
        On Error GoTo Mean_Line_210_Error

        MaxMean_Bar.Enabled = False
        MaxMeanPos_Bar.Enabled = False
        MaxMean.Text = ""
        MaxMeanPosition.Text = ""
        NACA_Type = 210
        Call Calculate()

        Exit Sub

Mean_Line_210_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub
    Private Sub MeanLine220_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine220.Click
        On Error GoTo Mean_Line_220_Error

        MaxMean_Bar.Enabled = False
        MaxMeanPos_Bar.Enabled = False
        MaxMean.Text = ""
        MaxMeanPosition.Text = ""
        NACA_Type = 220
        Call Calculate()

        Exit Sub

Mean_Line_220_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub
    Private Sub MeanLine230_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine230.Click
        On Error GoTo Mean_Line_230_Error

        MaxMean_Bar.Enabled = False
        MaxMeanPos_Bar.Enabled = False
        MaxMean.Text = ""
        MaxMeanPosition.Text = ""
        NACA_Type = 230
        Call Calculate()

        Exit Sub

Mean_Line_230_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub
    Private Sub MeanLine240_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine240.Click
        On Error GoTo Mean_Line_240_Error

        MaxMean_Bar.Enabled = False
        MaxMeanPos_Bar.Enabled = False
        MaxMean.Text = ""
        MaxMeanPosition.Text = ""
        NACA_Type = 240
        Call Calculate()

        Exit Sub

Mean_Line_240_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub
    Private Sub MeanLine250_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine250.Click
        On Error GoTo Mean_Line_250_Error

        MaxMean_Bar.Enabled = False
        MaxMeanPos_Bar.Enabled = False
        MaxMean.Text = ""
        MaxMeanPosition.Text = ""
        NACA_Type = 250
        Call Calculate()

        Exit Sub

Mean_Line_250_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Bar value 125 becomes 12.5 percent thickness.
    ''' </summary>
    Private Sub Thickness_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Thickness_Bar.Scroll
        On Error GoTo Thickness_Error

        NACA_Thickness = eventArgs.NewValue / 10.0#

        Thickness.Text = "Maximum thickness: " & FormatNumber(NACA_Thickness, 1) & " Percent of chord"

        Call Calculate()

        Exit Sub

Thickness_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    Private Sub Thickness_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Thickness.Click
        On Error GoTo Thickness_Click_Error

        Dim TempNACA_Thickness As Double
        ' Text that is empty or not numeric fails in CDbl and goes to the error handler.
        TempNACA_Thickness = CDbl(InputBox("Thickness", , ))
        If TempNACA_Thickness >= 3 And TempNACA_Thickness <= 25 Then
            NACA_Thickness = TempNACA_Thickness
            Thickness.Text = "Maximum thickness: " & FormatNumber(NACA_Thickness, 1) & " Percent of chord"
            Thickness_Bar.Value = TempNACA_Thickness * 10
        Else
            MsgBox("The allowable range is between" & vbCrLf & "3 and 25.")
        End If

        ' Runs even when the value was rejected, redrawing the unchanged section.
        Call Calculate()

        Exit Sub

Thickness_Click_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Bar value 250 becomes camber 2.5. The two checks below keep the position consistent with the
    ''' camber.
    ''' </summary>
    Private Sub MaxMean_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MaxMean_Bar.Scroll
        On Error GoTo Mean_Line_Max_Error

        NACA_MaxMean = CDbl(eventArgs.NewValue) / 100.0#

        ' Any nonzero camber requires a maximum position of at least 10 percent.
        If eventArgs.NewValue > 0 And NACA_MaxMeanPosition < 10 Then
            NACA_MaxMeanPosition = 10
            MaxMeanPos_Bar.Value = 100
        End If

        ' Zero camber forces the position to 0, which sends every station through the aft
        ' four-digit formula with a zero result.
        If eventArgs.NewValue < 1 And NACA_MaxMeanPosition > 0 Then
            NACA_MaxMeanPosition = 0
            MaxMeanPos_Bar.Value = 0
        End If

        MaxMean.Text = "Maximum displacement: " & FormatNumber(NACA_MaxMean, 2)
        MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)

        Call Calculate()

        Exit Sub

Mean_Line_Max_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Works only while the four-digit option is active. It accepts camber up to 8, then applies
    ''' the same position rules as the camber bar, using 0.01 as the zero threshold.
    ''' </summary>
    Private Sub MaxMean_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxMean.Click
        On Error GoTo MaxMean_Click_Error

        Dim NACATempDisplacement As Double

        If MaxMean_Bar.Enabled = False Then Exit Sub
        NACATempDisplacement = CDbl(InputBox("Displacement", , ))

        If NACATempDisplacement <= 8 Then
            NACA_MaxMean = NACATempDisplacement
            MaxMean.Text = "Maximum displacement: " & FormatNumber(NACA_MaxMean, 2)
            MaxMean_Bar.Value = NACATempDisplacement * 100
            If NACA_MaxMean > 0 And NACA_MaxMeanPosition < 10 Then
                NACA_MaxMeanPosition = 10
                MaxMeanPos_Bar.Value = 100
            End If
            If NACA_MaxMean < 0.01 And NACA_MaxMeanPosition > 0 Then
                NACA_MaxMeanPosition = 0
                MaxMeanPos_Bar.Value = 0
            End If
            MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)
            Call Calculate()
        End If

        Exit Sub

MaxMean_Click_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    ''' <summary>
    ''' Bar value 400 becomes position 40 percent. This path does not check the value against the
    ''' current camber.
    ''' </summary>
    Private Sub MaxMeanPos_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MaxMeanPos_Bar.Scroll
        On Error GoTo Max_Mean_Position_Error

        NACA_MaxMeanPosition = CDbl(eventArgs.NewValue) / 10.0#
        MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)

        Call Calculate()

        Exit Sub

Max_Mean_Position_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub

    Private Sub MaxMeanPosition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxMeanPosition.Click
        On Error GoTo MaxMeanPosition_Click_Error

        Dim NACATempChordPosition As Double

        If MaxMeanPos_Bar.Enabled = False Then Exit Sub
        NACATempChordPosition = CDbl(InputBox("Chord Position", , ))
        ' Positions up to 80 percent are accepted. Larger values are ignored without a message.
        If NACATempChordPosition <= 80 Then
            NACA_MaxMeanPosition = NACATempChordPosition
            MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(NACA_MaxMeanPosition, 1)
            MaxMeanPos_Bar.Value = NACA_MaxMeanPosition * 10
            Call Calculate()
        End If

        Exit Sub

MaxMeanPosition_Click_Error:

        Call Form1.SaveAllParametersOnError("frmNACAGenerate4.Calculate")


    End Sub
    ''' <summary>
    ''' Keeps the points Calculate stored and flags the caller to recalculate.
    ''' </summary>
    Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        Recalculation_Flag = True
        Call BlankDisplay()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the recalculation flag and writes the load-time snapshot back over everything
    ''' Calculate changed.
    ''' </summary>
    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
        Dim i As Integer

        Recalculation_Flag = False
        Call BlankDisplay()
        Header(Airfoil) = Header_Save : Data_File(Airfoil) = Data_File_Save
        Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
        For i = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(i, Airfoil) = Air_Foil_Data_X_Save(i)
            Air_Foil_Data_Y(i, Airfoil) = Air_Foil_Data_Y_Save(i)
        Next i

        Me.Close()
    End Sub

End Class
