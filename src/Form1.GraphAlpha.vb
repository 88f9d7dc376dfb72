' Draws lift, drag and pitching-moment coefficients against angle of attack for each airfoil onto
' the paint event's Graphics. GraphAlpha picks rounded axis limits for each quantity from the
' shared data arrays and passes each curve set to Plot_VS_Alpha with a base color. It then draws
' the grid, a legend column per airfoil, and footer lines for Reynolds number, transition,
' roughness and Mach number. Plot_VS_Alpha maps each alpha and value pair into the picture box and
' joins them with segments and optional symbols. The arrays are indexed (alpha index, airfoil
' index), and the limits LeftSide, RightSide, Upper and Lower are set here before each plotting
' call, so each scale must be chosen immediately before its curves are drawn.
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Graph VS Alpha "

    ''' <summary>
    ''' Three scales share one plot area: pitch and drag are labelled on the right and lift on the
    ''' left. Every scale is chosen so that zero falls one third of the way up, which lets all three
    ''' share one zero line.
    ''' </summary>
    Public Sub GraphAlpha(ByRef e As System.Windows.Forms.PaintEventArgs)
        Dim DeltaColor, Num_Lines As Integer
        Dim Airfoil2, Alpha_Counter, Line_Number, Picture1_Airfoil_Width As Integer
        Dim LineCaption As String
        Dim X1, X2, Minimum_alpha, Maximum_alpha, TwentieFivePercentMoment, Minimum_Drag, Most_Neg_Lift, Most_Pos_Lift, Mean_Lift As Double
        Dim ALPHA_font As New Font("Arial", Screen_Font_Size)
        Dim Format_Center As New System.Drawing.StringFormat
        Dim AlphaBrush1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        ' One rectangle is reused for every text line; its X, Y and Width are overwritten before
        ' each DrawString.
        Dim Boundary1 As New Rectangle(frmDisplay.Picture1.Left, CInt(0.5 * ALPHA_font.GetHeight), frmDisplay.Picture1.Width, CInt(ALPHA_font.GetHeight))

        Format_Center.Alignment = System.Drawing.StringAlignment.Center

        ' Installed after the font, brush and format are created, so the handler below can dispose
        ' all three.
        On Error GoTo ErrorHandler

        ' Subtracted from a 255 color channel once per airfoil index, so later airfoils are
        ' darker: 255, 175, 95, 15. Channels stay within 0 to 255 only for airfoil indices 0 to 3.
        DeltaColor = 80
        'Set up initial values by setting equal to the first airfoil values
        Minimum_alpha = Alpha(0, 0) / Degree
        ' Only the first and last alpha rows of each airfoil are read, which assumes alphas are
        ' stored in ascending order.
        Maximum_alpha = Alpha(Num_Alpha, 0) / Degree
        'Takes the minimum as the smallest value, and compares against other values.  Yes, this is 
        'much quicker than using a for execute, but it takes much longer to code.
        For Airfoil2 = 0 To Num_Airfoil - 1
            If Minimum_alpha > Alpha(0, Airfoil2) / Degree Then Minimum_alpha = Alpha(0, Airfoil2) / Degree
            If Maximum_alpha < Alpha(Num_Alpha, Airfoil2) / Degree Then Maximum_alpha = Alpha(Num_Alpha, Airfoil2) / Degree
        Next
        ' Rounds the left limit outward, in steps of 4. A minimum of -3 gives -4, 2 gives 0 and -6
        ' gives -8. Anything below -8 still gets -8, and Plot_VS_Alpha then skips the points that
        ' fall outside.
        LeftSide = -8
        'Eight below zero is minimum, but if zero is greater, then -4 is OK.
        If Minimum_alpha >= -4 And Minimum_alpha < 0 Then LeftSide = -4 Else If Minimum_alpha >= 0 Then LeftSide = 0

        'Graph to 12 degrees is default, but if 12 < alpha < 16, then it is appropriate to
        'plot to 16 degrees.
        RightSide = 12
        ' Right limit rises in steps of 4 from 12 to 32. A maximum of 14 gives 16, 10 keeps 12,
        ' and 40 is capped at 32.
        If Maximum_alpha > 12 And Maximum_alpha <= 16 Then RightSide = 16 Else If Maximum_alpha > 16 And Maximum_alpha <= 20 Then RightSide = 20 Else If Maximum_alpha > 20 And Maximum_alpha <= 24 Then RightSide = 24 Else If Maximum_alpha > 24 And Maximum_alpha <= 28 Then RightSide = 28 Else If Maximum_alpha > 28 Then RightSide = 32

        'I want all minima and maxima next
        '     if the graph has no value larger than -0.25, then the bottom
        'of the graph is set to -0.25.  Otherwise, it plots to -0.4, or
        'even -1.0.  Method takes the minimum as the smallest value, and compares
        'against other values.  Yes, this is much quicker than using a for execute,
        'but it takes much longer to code.
        TwentieFivePercentMoment = Pitch_Mom_25(0, 0)
        ' Finds the most negative pitching-moment coefficient over every alpha and airfoil.
        For Alpha_Counter = 0 To Num_Alpha
            For Airfoil2 = 0 To Num_Airfoil - 1
                If Pitch_Mom_25(Alpha_Counter, Airfoil2) < TwentieFivePercentMoment Then TwentieFivePercentMoment = Pitch_Mom_25(Alpha_Counter, Airfoil2)
            Next
        Next
        ' Takes the first band the minimum fits into. For example, -0.15 fails the -0.1 test and
        ' passes -0.2, so Lower is -0.2.
        If TwentieFivePercentMoment > -0.1 Then
            Lower = -0.1
        Else
            If TwentieFivePercentMoment > -0.2 Then
                Lower = -0.2
            Else
                If TwentieFivePercentMoment > -0.25 Then
                    Lower = -0.25
                Else
                    If TwentieFivePercentMoment > -0.4 Then
                        Lower = -0.4
                    Else
                        If TwentieFivePercentMoment > -0.5 Then
                            Lower = -0.5
                        Else
                            Lower = -1
                        End If
                    End If
                End If
            End If
        End If
        ' Upper of -2 times Lower puts zero at a third of the height. For example, Lower -0.2
        ' gives Upper 0.4, and (0 - -0.2) / 0.6 is 0.333.
        Upper = -2 * Lower
        Call Plot_VS_Alpha(e, Upper, Lower, RightSide, LeftSide, 255, 0, 0, DeltaColor, "Pitch_Mom_25")

        'Label lines between Most_Neg_Lift_Coef and 0 = -8 to 0 by 20%
        Mean_Lift = Lower
        ' Subtracting Lower/5 adds a fifth of the negative range per step, giving six right-hand
        ' labels from Lower up to zero. With Lower -0.2 the labels are -0.2, -0.16 and so on to 0,
        ' at X1 from 0 to 0.333.
        For Line_Number = 1 To 6
            X1 = (Mean_Lift - Lower) / (Upper - Lower)
            Call Plot_Horizontal_Grid_Line_Right(e, X1, Mean_Lift, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
            Mean_Lift = Mean_Lift - Lower / 5
        Next Line_Number    'Label line

        ' Without viscous results, unlabelled grid lines continue above zero in the same step.
        ' With Lower -0.2 these run from 0.04 to 0.4, reaching X1 = 1 at the top.
        If mnuViscous.Checked = False Then
            'Label lines between Most_Neg_Lift_Coef and 0 = -8 to 0 by 20%
            Mean_Lift = -Lower / 5
            For Line_Number = 1 To 10
                X1 = (Mean_Lift - Lower) / (Upper - Lower)
                Call Plot_Horizontal_Grid_Line(e, X1, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
                Mean_Lift = Mean_Lift - Lower / 5
            Next Line_Number    'Label line
        Else
            'Label lines between Most_Neg_Lift_Coef and 0 = -8 to 0 by 20%
            Minimum_Drag = Drag_Coef(0, 0)
            ' Despite its name, Minimum_Drag ends up holding the largest drag coefficient found.
            ' That value picks the drag scale.
            For Alpha_Counter = 0 To Num_Alpha
                For Airfoil2 = 0 To Num_Airfoil - 1
                    If Drag_Coef(Alpha_Counter, Airfoil2) > Minimum_Drag Then Minimum_Drag = Drag_Coef(Alpha_Counter, Airfoil2)
                Next
            Next
            If Minimum_Drag < 0.02 Then
                Upper = 0.02
            Else
                If Minimum_Drag < 0.025 Then
                    Upper = 0.025
                Else
                    If Minimum_Drag < 0.04 Then
                        Upper = 0.04
                    Else
                        If Minimum_Drag < 0.05 Then
                            Upper = 0.05
                        Else
                            If Minimum_Drag < 0.08 Then
                                Upper = 0.08
                            Else
                                If Minimum_Drag < 0.1 Then
                                    Upper = 0.1
                                Else
                                    Upper = 0.2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Lower = -Upper / 2
            Call Plot_VS_Alpha(e, Upper, Lower, RightSide, LeftSide, 0, 255, 0, DeltaColor, "Drag_Coef")
            'Label lines between Most_Neg_Lift_Coef and 0 = -8 to 0 by 20%
            Mean_Lift = 0
            ' Eleven right-hand labels run from 0 to Upper in tenths. With Upper 0.04 they are 0,
            ' 0.004 and so on to 0.04, at X1 from 0.333 to 1.
            For Line_Number = 1 To 11
                X1 = (Mean_Lift - Lower) / (Upper - Lower)
                Call Plot_Horizontal_Grid_Line_Right(e, X1, Mean_Lift, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
                Mean_Lift = Mean_Lift + Upper / 10
            Next Line_Number    'Label line
        End If

        'I want minima and maxima next - Lift coeff
        Most_Neg_Lift = Lift_Coef(0, 0)
        Most_Pos_Lift = Lift_Coef(0, 0)
        For Alpha_Counter = 0 To Num_Alpha
            For Airfoil2 = 0 To Num_Airfoil - 1
                If Lift_Coef(Alpha_Counter, Airfoil2) < Most_Neg_Lift Then Most_Neg_Lift = Lift_Coef(Alpha_Counter, Airfoil2)
                If Lift_Coef(Alpha_Counter, Airfoil2) > Most_Pos_Lift Then Most_Pos_Lift = Lift_Coef(Alpha_Counter, Airfoil2)
            Next
        Next
        ' Mean_Lift is reused here as a tenth of the largest lift coefficient. For example, 1.3
        ' gives 0.13, which selects Upper 1.5 and Lower -0.75. Lower is always minus half of
        ' Upper, so zero again sits at one third.
        Mean_Lift = Most_Pos_Lift / 10
        If Mean_Lift < 0.1 Then
            Upper = 1
            Lower = -0.5
        Else
            If Mean_Lift < 0.12 Then
                Upper = 1.2
                Lower = -0.6
            Else
                If Mean_Lift < 0.15 Then
                    Upper = 1.5
                    Lower = -0.75
                Else
                    If Mean_Lift < 0.2 Then
                        Upper = 2
                        Lower = -1
                    Else
                        If Mean_Lift < 0.25 Then
                            Upper = 2.5
                            Lower = -1.25
                        Else
                            If Mean_Lift < 0.3 Then
                                Upper = 3
                                Lower = -1.5
                            Else
                                If Mean_Lift < 0.35 Then
                                    Upper = 3.5
                                    Lower = -1.75
                                Else
                                    Upper = 4
                                    Lower = -2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Lift is drawn last, so the Upper and Lower left in place are the lift limits used by the
        ' grid lines below.
        Call Plot_VS_Alpha(e, Upper, Lower, RightSide, LeftSide, 0, 0, 255, DeltaColor, "Lift_Coef")

        ' Vertical lines are drawn every 4 degrees. All possible limits are multiples of 4, so the
        ' last line lands on RightSide. For LeftSide -4 and RightSide 16, lines fall at -4, 0, 4,
        ' 8, 12, 16 with X2 = (value + 4) / 20.
        For Line_Number = CInt(LeftSide) To CInt(RightSide) Step 4
            X2 = (Line_Number - LeftSide) / (RightSide - LeftSide)
            Call Plot_Vertical_Grid_Line(e, X2, CDbl(Line_Number), Upper, Lower, RightSide, LeftSide, 0, 0, 0)
        Next Line_Number

        ' Left labels for lift go at 0, Upper/2 and Upper. With Upper 1.5 and Lower -0.75, X1 is
        ' 0.333, 0.667 and 1.
        X1 = -Lower / (Upper - Lower)
        Call Plot_Horizontal_Grid_Line_Left(e, X1, 0, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
        X1 = (Upper / 2 - Lower) / (Upper - Lower)
        Call Plot_Horizontal_Grid_Line_Left(e, X1, Upper / 2, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
        X1 = 1
        Call Plot_Horizontal_Grid_Line_Left(e, X1, Upper, Upper, Lower, RightSide, LeftSide, 0, 0, 0) 'Label line

        For Airfoil2 = 0 To Num_Airfoil - 1
            ' Each airfoil gets an equal share of the middle 80% of the width. For example, a
            ' width of 1000 with two airfoils gives columns 400 wide, starting at X 100 and 500.
            Picture1_Airfoil_Width = CInt(0.8 * frmDisplay.Picture1.Width / Num_Airfoil)
            Boundary1.X = CInt(0.1 * frmDisplay.Picture1.Width + Airfoil2 * Picture1_Airfoil_Width)
            Boundary1.Width = Picture1_Airfoil_Width
            ' The row counter restarts for each column so every legend starts at the top. Row n
            ' sits at (n + 0.2) font heights.
            Num_Lines = 0
            LineCaption = Header(Airfoil2)
            Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
            e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)

            Num_Lines = Num_Lines + 1
            LineCaption = "Coefficient of Lift"
            Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
            ' Caption colors repeat the curve colors from Plot_VS_Alpha: lift blue, drag green,
            ' pitch red, each faded by the same DeltaColor per airfoil.
            AlphaBrush1.Color = System.Drawing.Color.FromArgb(255, 0, 0, CInt(255 - (Airfoil2 * DeltaColor)))
            e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)

            If mnuViscous.Checked = True Then
                Num_Lines = Num_Lines + 1
                LineCaption = "Drag Coefficient"
                Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
                AlphaBrush1.Color = System.Drawing.Color.FromArgb(255, 0, CInt(255 - (Airfoil2 * DeltaColor)), 0)
                e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
            End If

            Num_Lines = Num_Lines + 1
            LineCaption = "Pitch Coefficient"
            Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
            AlphaBrush1.Color = System.Drawing.Color.FromArgb(255, CInt(255 - (Airfoil2 * DeltaColor)), 0, 0)
            e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)

            'Put text
            AlphaBrush1.Color = System.Drawing.Color.FromArgb(255, 0, 0, 0)
            ' The brush was set back to black above, so this text is black. It shows the Reynolds
            ' range from the first and last alpha rows of this airfoil in scientific format.
            If mnuWing.Checked = True Then
                Num_Lines = Num_Lines + 1
                LineCaption = Format(Reynolds(0, Airfoil2), "0.00e+00") & " - " & Format(Reynolds(Num_Alpha, Airfoil2), "0.00e+00")
                Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
                e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
            End If
        Next

        ' Footer lines span the whole 80% band. Num_Lines carries on from the last legend column.
        ' Every column has the same row count, because the menu tests do not depend on the
        ' airfoil, so the footer starts below all columns.
        Boundary1.X = CInt((0.1) * frmDisplay.Picture1.Width)
        Boundary1.Width = CInt(0.8 * frmDisplay.Picture1.Width)

        If mnuViscous.Checked = True Then
            ' In constant-lift mode the Reynolds range is read from airfoil 0 only.
            If mnuConstantLift.Checked = True Then
                Num_Lines = Num_Lines + 1
                LineCaption = "Constant Lift Reynolds Number: " & Format(Reynolds(0, 0), "0.00e+00") & " to " & Format(Reynolds(Num_Alpha, 0), "0.00e+00")
                Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
                e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
            Else
                'I just added the line.
                If mnuWing.Checked = False Then
                    Num_Lines = Num_Lines + 1
                    LineCaption = "Reynolds Number: " & FormatNumber(Reynolds(0, Airfoil), 0)
                    Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
                    e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
                End If
            End If

            ' Transition positions below 1 and a nonzero roughness share one combined line. Each
            ' part is appended only when its own test holds.
            If Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1 Or Roughness <> 0 Then
                Num_Lines = Num_Lines + 1
                LineCaption = ""
                If Roughness <> 0 Then LineCaption = LineCaption & "Roughness factor: " & FormatNumber(Roughness, 2) & "  "
                If Lower_LaminarTurbulent_Transition < 1 Then LineCaption = LineCaption & "Lower transition: " & FormatNumber(Lower_LaminarTurbulent_Transition, 3) & " x/c  "
                If Upper_LaminarTurbulent_Transition < 1 Then LineCaption = LineCaption & "Upper transition: " & FormatNumber(Upper_LaminarTurbulent_Transition, 3) & " x/c"

                Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
                e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
            End If
        End If

        If mnuKarmanTsien.Checked = True Then
            Num_Lines = Num_Lines + 1
            If mnuReynoldsNumber.Checked = True Then
                ' Mach number is Free_Stream divided by the square root of an expression in MSL. A
                ' single value is shown when mnuReynoldsNumber is checked, otherwise the range
                ' from the first to the last alpha row.
                LineCaption = "Mach Number: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
            Else
                LineCaption = "Mach Number Range: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
            End If
            Boundary1.Y = CInt((Num_Lines + 0.2) * ALPHA_font.GetHeight)
            e.Graphics.DrawString(LineCaption, ALPHA_font, AlphaBrush1, Boundary1, Format_Center)
        End If

        ' This disposal matches the one in the handler, so the font, brush and format are released
        ' on both exits.
        AlphaBrush1.Dispose()
        ALPHA_font.Dispose()
        Format_Center.Dispose()

        Exit Sub

ErrorHandler:
        ' Shows the error number, then disposes the drawing objects created at entry.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphAlpha subroutine." & vbNewLine & "Please report all errors to support@wing-analysis.example")
        AlphaBrush1.Dispose()
        ALPHA_font.Dispose()
        Format_Center.Dispose()
    End Sub

    ''' <summary>
    ''' Variable picks the array by exact string match. The limits and color arguments are only read
    ''' here, although they are passed ByRef. A color argument of zero keeps that channel at zero
    ''' for every airfoil.
    ''' </summary>
    Public Sub Plot_VS_Alpha(ByRef e As System.Windows.Forms.PaintEventArgs, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer, ByRef DeltaColor As Integer, ByRef Variable As String)
        'This subroutine will plot the variables as a function of Alpha.
        'Can specify color of lines (Red, Green, Blue).  If the value of one
        'of these is zero, then that color is set to zero.  A number between 0 and 255
        'indicates what color is desired.

        Dim Alpha_Counter, Airfoil2 As Integer
        Dim Red_Counter, Green_Counter, Blue_Counter As Integer
        Dim X2, Y2 As Double
        Dim Screen_X1, Screen_Y1, Screen_X2, Screen_Y2, Circle_Screen_Half, Circle_Screen_Half2 As Integer

        On Error GoTo ErrorHandler

        ' Holds one airfoil's column of the chosen quantity and is refilled for each airfoil. Its
        ' upper bound of Num_Alpha + 1 leaves one slot beyond the last alpha. An unmatched
        ' Variable leaves the values at zero.
        Dim Variable_Absolute(Num_Alpha + 1) As Double
        Dim Normal_Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        Dim Normal_Pen2 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))

        Normal_Pen1.Width = Parameter_Screen_Thin_Width
        For Airfoil2 = 0 To Num_Airfoil - 1
            For Alpha_Counter = 0 To Num_Alpha
                If Variable = "Pitch_Mom_25" Then
                    Variable_Absolute(Alpha_Counter) = Pitch_Mom_25(Alpha_Counter, Airfoil2)
                ElseIf Variable = "Lift_Coef" Then
                    Variable_Absolute(Alpha_Counter) = Lift_Coef(Alpha_Counter, Airfoil2)
                ElseIf Variable = "Drag_Coef" Then
                    Variable_Absolute(Alpha_Counter) = Drag_Coef(Alpha_Counter, Airfoil2)
                End If
            Next

            ' Counters for zero channels are never assigned and so stay at 0. For example, Red 255
            ' at airfoil 2 gives 255 - 160 = 95.
            If Red <> 0 Then Red_Counter = Red - DeltaColor * Airfoil2
            If Green <> 0 Then Green_Counter = Green - DeltaColor * Airfoil2
            If Blue <> 0 Then Blue_Counter = Blue - DeltaColor * Airfoil2

            Normal_Pen1.Color = System.Drawing.Color.FromArgb(255, Red_Counter, Green_Counter, Blue_Counter)
            Normal_Pen2.Color = System.Drawing.Color.FromArgb(255, Red_Counter, Green_Counter, Blue_Counter)

            ' Sizes the symbols. Airfoil 1 gets a triangle whose half-width is about 0.707 of the
            ' symbol size and whose half-height is half of it. Airfoil 2 gets a square. Later
            ' airfoils keep airfoil 2's sizes, because these variables are not reassigned.
            If Airfoil2 = 1 Then
                Circle_Screen_Half2 = CInt(1.414 * Circle_Screen_Small / 2)
                Circle_Screen_Half = CInt(CSng(Circle_Screen_Small / 2))
            ElseIf Airfoil2 = 2 Then
                Circle_Screen_Half2 = CInt(CSng(Circle_Screen_Small / 2))
                Circle_Screen_Half = CInt(CSng(Circle_Screen_Small / 2))
            End If

            ' The first point seeds the segment start. For example, with LeftSide -4, RightSide 16
            ' and alpha 6, X2 is 0.5, so the point sits at 50% of the width. Y2 = 0 maps to 95% of
            ' the height and Y2 = 1 to 15%.
            X2 = (Alpha(0, Airfoil2) / Degree - LeftSide) / (RightSide - LeftSide)
            Y2 = (Variable_Absolute(0) - Lower) / (Upper - Lower)

            ' The menu state decides which picture box sets the scale. The angle-of-attack form
            ' uses 0.9 of the height instead of 0.8. If neither menu item is checked, a message is
            ' shown and the coordinates keep their previous values.
            If mnuGraphVsAlpha.Checked = True Then
                Screen_X1 = CInt((0.8 * X2 + 0.1) * frmDisplay.Picture1.Width)
                Screen_Y1 = CInt((0.95 - 0.8 * Y2) * frmDisplay.Picture1.Height)
            ElseIf mnuAlpha.Checked = True Then
                Screen_X1 = CInt((0.8 * X2 + 0.1) * frmAngleOfAttackAdjustment.Picture1.Width)
                Screen_Y1 = CInt((0.95 - 0.9 * Y2) * frmAngleOfAttackAdjustment.Picture1.Height)
            Else
                MsgBox("More forms")
            End If

            For Alpha_Counter = 1 To Num_Alpha
                X2 = (Alpha(Alpha_Counter, Airfoil2) / Degree - LeftSide) / (RightSide - LeftSide)
                Y2 = (Variable_Absolute(Alpha_Counter) - Lower) / (Upper - Lower)

                If mnuGraphVsAlpha.Checked = True Then
                    Screen_X2 = CInt((0.8 * X2 + 0.1) * frmDisplay.Picture1.Width)
                    Screen_Y2 = CInt((0.95 - 0.8 * Y2) * frmDisplay.Picture1.Height)
                ElseIf mnuAlpha.Checked = True Then
                    Screen_X2 = CInt((0.8 * X2 + 0.1) * frmAngleOfAttackAdjustment.Picture1.Width)
                    Screen_Y2 = CInt((0.95 - 0.9 * Y2) * frmAngleOfAttackAdjustment.Picture1.Height)
                Else
                    MsgBox("More forms")
                End If

                ' A segment is drawn only when both alphas lie within the horizontal limits and
                ' the values pass the Lower and Upper tests.
                If Variable_Absolute(Alpha_Counter - 1) >= Lower And Variable_Absolute(Alpha_Counter) <= Upper And Variable_Absolute(Alpha_Counter) >= Lower And Alpha(Alpha_Counter - 1, Airfoil2) / Degree >= LeftSide And Alpha(Alpha_Counter - 1, Airfoil2) / Degree <= RightSide And Alpha(Alpha_Counter, Airfoil2) / Degree >= LeftSide And Alpha(Alpha_Counter, Airfoil2) / Degree <= RightSide Then
                    e.Graphics.DrawLine(Normal_Pen1, Screen_X1, Screen_Y1, Screen_X2, Screen_Y2)
                    ' Symbols go on both ends of every drawn segment, so interior points are drawn
                    ' twice. Airfoil 0 gets filled circles, airfoil 1 triangles with the apex up,
                    ' and the rest squares.
                    If mnuSymbolSelected = True Then
                        If Airfoil2 = 0 Then
                            e.Graphics.FillEllipse(Normal_Pen2, New Rectangle(CInt(Screen_X1 - Circle_Screen_Small / 2), CInt(Screen_Y1 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                            e.Graphics.FillEllipse(Normal_Pen2, New Rectangle(CInt(Screen_X2 - Circle_Screen_Small / 2), CInt(Screen_Y2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        ElseIf Airfoil2 = 1 Then
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1, Screen_Y1 - Circle_Screen_Half, Screen_X1 + Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 + Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half, Screen_X1 - Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 - Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half, Screen_X1, Screen_Y1 - Circle_Screen_Half)

                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2, Screen_Y2 - Circle_Screen_Half, Screen_X2 + Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 + Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half, Screen_X2 - Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 - Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half, Screen_X2, Screen_Y2 - Circle_Screen_Half)
                        Else
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 - Circle_Screen_Half2, Screen_Y1 - Circle_Screen_Half, Screen_X1 + Circle_Screen_Half2, Screen_Y1 - Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 + Circle_Screen_Half2, Screen_Y1 - Circle_Screen_Half, Screen_X1 + Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 + Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half, Screen_X1 - Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X1 - Circle_Screen_Half2, Screen_Y1 + Circle_Screen_Half, Screen_X1 - Circle_Screen_Half2, Screen_Y1 - Circle_Screen_Half)

                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 - Circle_Screen_Half2, Screen_Y2 - Circle_Screen_Half, Screen_X2 + Circle_Screen_Half2, Screen_Y2 - Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 + Circle_Screen_Half2, Screen_Y2 - Circle_Screen_Half, Screen_X2 + Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 + Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half, Screen_X2 - Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half)
                            e.Graphics.DrawLine(Normal_Pen1, Screen_X2 - Circle_Screen_Half2, Screen_Y2 + Circle_Screen_Half, Screen_X2 - Circle_Screen_Half2, Screen_Y2 - Circle_Screen_Half)
                        End If
                    End If
                End If
                ' The start point advances even when a segment was skipped, so the next segment
                ' begins at the true previous point.
                Screen_X1 = Screen_X2
                Screen_Y1 = Screen_Y2
            Next Alpha_Counter
        Next Airfoil2

        ' Pens are disposed after all airfoils are drawn. The handler below repeats this on the
        ' error path.
        Normal_Pen1.Dispose()
        Normal_Pen2.Dispose()

        Exit Sub

ErrorHandler:
        ' Reports the error number and releases whichever of the two drawing objects exists.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_VS_Alpha subroutine." & vbNewLine & "Please report all errors to support@wing-analysis.example")
        If Not Normal_Pen1 Is Nothing Then Normal_Pen1.Dispose()
        If Not Normal_Pen2 Is Nothing Then Normal_Pen2.Dispose()
    End Sub

#End Region

End Class
