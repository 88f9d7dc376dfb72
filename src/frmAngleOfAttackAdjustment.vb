' Lets the user choose the span and count of angles of attack for a sweep, and previews the
' current pitching-moment, drag and lift results against angle. The scroll bars and clickable
' labels edit the shared arrays Angle, Reynolds and Free_Stream and the count New_Num_Alpha. Each
' edit respaces the interior points evenly between the two end angles, sets Recalculation_Flag and
' calls Refresh. Refresh repaints Picture1, whose Paint handler resyncs the controls and redraws
' the graph. UpdateCalcs_Click commits the edited count and angles into Num_Alpha and Alpha, then
' closes the form.
Option Strict Off
Option Explicit On
Partial Friend Class frmAngleOfAttackAdjustment
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Before the help page opens, the clipboard image is copied into Form1.Big_Picture.
	''' ShellExecute resolves the page name against Current_Directory's Help folder, which is passed
	''' as the working directory.
	''' </summary>
	Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage

        ShellExecute(0, vbNullString, "HelpAoARange.htm", vbNullString, Current_Directory & "Help\", 1)


    End Sub
	
	''' <summary>
	''' Despite its name, this handles Picture1.Paint, so it runs on every repaint. The bar stores
	''' angle as 800 + 100 × angle in hundredths of a degree, so −8 maps to 0 and 22 maps to 3000.
	''' </summary>
	Private Sub frmAngleOfAttackAdjustment_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
		
		If Min_Select.Checked = True Then
			Angle_Change_Bar.Value = 800 + 100 * Angle(0)
			Angle_Display.Text = FormatNumber(Angle(0), 2)
		Else
			Angle_Change_Bar.Value = 800 + 100 * Angle(New_Num_Alpha)
			Angle_Display.Text = FormatNumber(Angle(New_Num_Alpha), 2)
		End If
		
		GraphAlpha(eventArgs)
		
	End Sub
	
	Private Sub Max_Select_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Max_Select.CheckedChanged
		' If the computed value falls outside the bar's Minimum–Maximum, the assignment raises and
		' control jumps straight to the label, leaving the display text unchanged.
		On Error GoTo CheckedChangeErrHandler
		Angle_Change_Bar.Value = 800 + 100 * Angle(New_Num_Alpha)
		Angle_Display.Text = FormatNumber(Angle(New_Num_Alpha), 2)

CheckedChangeErrHandler: 
	End Sub
	
	Private Sub Min_Select_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Min_Select.CheckedChanged
		On Error GoTo CheckedChangeErrHandler
		' Unchecking also raises CheckedChanged, so the bar is resynced only when the minimum end
		' becomes the selected one.
		If Min_Select.Checked Then
			Angle_Change_Bar.Value = 800 + 100 * Angle(0)
			Angle_Display.Text = FormatNumber(Angle(0), 2)
        End If

CheckedChangeErrHandler: 
	End Sub
	
	''' <summary>
	''' Changes the point count while keeping both end values. The endpoints are read before
	''' New_Num_Alpha moves, because afterwards Angle(New_Num_Alpha) names a different slot.
	''' </summary>
	Private Sub Number_Change_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Number_Change_Bar.Scroll
		
		On Error GoTo BarChangeErrHandler
		
		Dim Max_Change, Min_Change As Double
		Dim Update, Sub_Update As Integer
		Dim Old_Reynolds_Min, Old_Reynolds_Max, Old_Free_Stream_Min, Old_Free_Stream_Max As Double
		
		Max_Change = Angle(New_Num_Alpha)
		Min_Change = Angle(0)
		Old_Reynolds_Max = Reynolds(New_Num_Alpha, 0)
		Old_Reynolds_Min = Reynolds(0, 0)
		Old_Free_Stream_Max = Free_Stream(New_Num_Alpha, 0)
		Old_Free_Stream_Min = Free_Stream(0, 0)
		
		' New_Num_Alpha is the last index, so there is one more point than its value. A bar value
		' of 10 shows 11.
		New_Num_Alpha = eventArgs.NewValue
		Num_Alpha_Display.Text = FormatNumber(New_Num_Alpha + 1, 0)
		
		' Worked example: with ends −8 and 22 and New_Num_Alpha 10, the step is 3, giving −5, −2,
		' … 19. For Reynolds and Free_Stream, all three columns of a row receive the same value,
		' built from column 0 of the row before.
		For Update = 1 To New_Num_Alpha - 1
			Angle(Update) = Angle(Update - 1) + (Max_Change - Min_Change) / New_Num_Alpha
			For Sub_Update = 0 To 2
				Reynolds(Update, Sub_Update) = Reynolds(Update - 1, 0) + (Old_Reynolds_Max - Old_Reynolds_Min) / New_Num_Alpha
				Free_Stream(Update, Sub_Update) = Free_Stream(Update - 1, 0) + (Old_Free_Stream_Max - Old_Free_Stream_Min) / New_Num_Alpha
			Next Sub_Update
		Next Update
		' The new last index may hold a stale value from an earlier count, so the saved maximum is
		' written there. All three columns of both end rows are reset to the saved column-0
		' values.
		Angle(0) = Min_Change
		Angle(New_Num_Alpha) = Max_Change
		For Sub_Update = 0 To 2
			Reynolds(New_Num_Alpha, Sub_Update) = Old_Reynolds_Max
			Reynolds(0, Sub_Update) = Old_Reynolds_Min
			Free_Stream(New_Num_Alpha, Sub_Update) = Old_Free_Stream_Max
			Free_Stream(0, Sub_Update) = Old_Free_Stream_Min
		Next Sub_Update
		
		' Refresh triggers Picture1's Paint handler, which redraws the angle lines for the new
		' count.
		Recalculation_Flag = True
		Me.Refresh()

BarChangeErrHandler: 
	End Sub
	
	Private Sub Num_Alpha_Display_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Num_Alpha_Display.Click
		On Error GoTo ClickErrHandler
		
		Dim Max_Change, Min_Change As Double
		Dim Update, Sub_Update, NumChange As Integer
		Dim Old_Reynolds_Min, Old_Reynolds_Max, Old_Free_Stream_Min, Old_Free_Stream_Max As Double
		
		Max_Change = Angle(New_Num_Alpha)
		Min_Change = Angle(0)
		Old_Reynolds_Max = Reynolds(New_Num_Alpha, 0)
		Old_Reynolds_Min = Reynolds(0, 0)
		Old_Free_Stream_Max = Free_Stream(New_Num_Alpha, 0)
		Old_Free_Stream_Min = Free_Stream(0, 0)
		
		' The typed text is converted to Integer under Option Strict Off. Empty or non-numeric
		' input raises an error that jumps to ClickErrHandler before any array changes, and
		' fractional input is rounded. A count of 9–31 becomes a last index of 8–30, matching the
		' bar's value.
		NumChange = InputBox("Number of Calculations")
		If (NumChange >= 9) And (NumChange <= 31) Then
			Number_Change_Bar.Value = NumChange - 1
			Num_Alpha_Display.Text = FormatNumber(NumChange, 0)
			New_Num_Alpha = NumChange - 1
		Else
			MsgBox("The allowable range is between" & vbCrLf & "9 and 31.")
			Exit Sub
		End If
		
		For Update = 1 To New_Num_Alpha - 1
			Angle(Update) = Angle(Update - 1) + (Max_Change - Min_Change) / New_Num_Alpha
			For Sub_Update = 0 To 2
				Reynolds(Update, Sub_Update) = Reynolds(Update - 1, 0) + (Old_Reynolds_Max - Old_Reynolds_Min) / New_Num_Alpha
				Free_Stream(Update, Sub_Update) = Free_Stream(Update - 1, 0) + (Old_Free_Stream_Max - Old_Free_Stream_Min) / New_Num_Alpha
			Next Sub_Update
		Next Update
		Angle(0) = Min_Change
		Angle(New_Num_Alpha) = Max_Change
		For Sub_Update = 0 To 2
			Reynolds(New_Num_Alpha, Sub_Update) = Old_Reynolds_Max
			Reynolds(0, Sub_Update) = Old_Reynolds_Min
			Free_Stream(New_Num_Alpha, Sub_Update) = Old_Free_Stream_Max
			Free_Stream(0, Sub_Update) = Old_Free_Stream_Min
		Next Sub_Update
		
		Recalculation_Flag = True
		Number_Change_Bar.Refresh()
		Me.Refresh()

ClickErrHandler: 
	End Sub
	
	Private Sub Reset_All_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Reset_All.CheckedChanged
		
		On Error GoTo CheckedChangeErrHandler
		Dim Update As Integer
		
		' Only the angles are reset; the count, Reynolds and Free_Stream keep their current
		' values.
		Angle(0) = -8
		Angle(New_Num_Alpha) = 22
		
		For Update = 1 To New_Num_Alpha - 1
			Angle(Update) = Angle(Update - 1) + (Angle(New_Num_Alpha) - Angle(0)) / (New_Num_Alpha)
		Next Update
		
		Recalculation_Flag = True
		' Checking Min_Select fires Min_Select_CheckedChanged, which moves the bar to the new
		' minimum.
		Min_Select.Checked = True
		Me.Refresh()

CheckedChangeErrHandler: 
	End Sub
	
	Private Sub Angle_Change_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Angle_Change_Bar.Scroll
		
		On Error GoTo BarChangeErrHandler
		Dim Update As Integer
		
		' Bar values convert back as (value − 800) / 100, so 1200 gives 4°. The ends are kept at
		' least 4° apart. With a maximum of 10, a minimum bar position of 1500 (7°) is clamped to
		' 6°, and NewValue is set to 1400 so the thumb snaps back.
		If Min_Select.Checked Then
			Angle(0) = (eventArgs.NewValue - 800) / 100
			If Angle(0) > (Angle(New_Num_Alpha) - 4) Then
				Angle(0) = Angle(New_Num_Alpha) - 4
				eventArgs.NewValue = 800 + 100 * Angle(0)
			End If
			Angle_Display.Text = FormatNumber(Angle(0), 2)
		Else
			Angle(New_Num_Alpha) = (eventArgs.NewValue - 800) / 100
			If Angle(New_Num_Alpha) < (Angle(0) + 4) Then
				Angle(New_Num_Alpha) = Angle(0) + 4
				eventArgs.NewValue = 800 + 100 * Angle(New_Num_Alpha)
			End If
			Angle_Display.Text = FormatNumber(Angle(New_Num_Alpha), 2)
		End If
		' Interior points are respaced linearly from Angle(0), using the step (last − first) /
		' New_Num_Alpha.
		For Update = 1 To New_Num_Alpha - 1
			Angle(Update) = Angle(Update - 1) + (Angle(New_Num_Alpha) - Angle(0)) / (New_Num_Alpha)
		Next Update
		
		Recalculation_Flag = True
		Me.Refresh()

BarChangeErrHandler: 
	End Sub
	
	Private Sub Angle_Display_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Angle_Display.Click
		On Error GoTo ClickErrHandler
		
		Dim Update As Integer
		Dim Num_AoA As Double
		
		If Min_Select.Checked = True Then
			' The minimum accepts −8 to 18 and is then clamped to 4° below the maximum. The bar is
			' assigned before Angle(0), so if that assignment raises, the handler exits with the
			' angle unchanged.
			Num_AoA = InputBox("Minimum Angle of Attack")
			If (Num_AoA >= -8) And (Num_AoA <= 18) Then
				If Num_AoA > (Angle(New_Num_Alpha) - 4) Then Num_AoA = Angle(New_Num_Alpha) - 4
				Angle_Change_Bar.Value = 800 + 100 * Num_AoA
				Angle(0) = Num_AoA
				Angle_Display.Text = FormatNumber(Angle(0), 2)
			Else
				MsgBox("The allowable range is between" & vbCrLf & "-8 and 18.")
				Exit Sub
			End If
		Else
			' The maximum accepts −4 to 32 and is then lifted to at least 4° above the minimum.
			' The same bar-first ordering applies as for the minimum.
			Num_AoA = InputBox("Maximum Angle of Attack")
			If (Num_AoA >= -4) And (Num_AoA <= 32) Then
				If Num_AoA < (Angle(0) + 4) Then Num_AoA = Angle(0) + 4
				Angle_Change_Bar.Value = 800 + 100 * Num_AoA
				Angle(New_Num_Alpha) = Num_AoA
				Angle_Display.Text = FormatNumber(Angle(New_Num_Alpha), 2)
			Else
				MsgBox("The allowable range is between" & vbCrLf & "-4 and 32.")
				Exit Sub
			End If
		End If
        Angle_Change_Bar.Update()

        For Update = 1 To New_Num_Alpha - 1
			Angle(Update) = Angle(Update - 1) + (Angle(New_Num_Alpha) - Angle(0)) / (New_Num_Alpha)
		Next Update
		
		Recalculation_Flag = True
		Me.Refresh()

ClickErrHandler: 
	End Sub
    ''' <summary>
    ''' Draws the preview onto Picture1 through Form1's plotting helpers. The horizontal axis snaps
    ''' outward in 4° steps: a minimum of −5 gives −8, −3 gives −4, and a maximum of 22 gives 24.
    ''' </summary>
    Private Sub GraphAlpha(ByRef e As System.Windows.Forms.PaintEventArgs)


        Dim X, X1, X_Angle As Double
        Dim Color As Integer
        Dim myBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))

        On Error GoTo AlphaGraphingErrHandler

        Color = 51

        Dim min, max, min1, max1 As Double
        Dim Min_Angle, Max_Angle As Double
        Dim Y1, Y2 As Double
        Dim cambers, Alpha_Index, index As Integer

        min = Angle(0)
        max = Angle(New_Num_Alpha)

        Min_Angle = -8
        If (min >= -4) And (min < 0) Then Min_Angle = -4
        If min >= 0 Then Min_Angle = 0

        Max_Angle = 12
        If (max > 12) And (max <= 16) Then Max_Angle = 16
        If (max > 16) And (max <= 20) Then Max_Angle = 20
        If (max > 20) And (max <= 24) Then Max_Angle = 24
        If (max > 24) And (max <= 28) Then Max_Angle = 28
        If (max > 28) Then Max_Angle = 32

        ' The pitching-moment scale comes from its smallest value over every airfoil and the
        ' committed Num_Alpha points. The top is twice the bottom's magnitude, so a minimum of
        ' −0.15 gives a range of −0.2 to 0.4.
        min = Pitch_Mom_25(0, 0)
        For cambers = 0 To Num_Airfoil - 1
            For Alpha_Index = 0 To Num_Alpha
                If Pitch_Mom_25(Alpha_Index, cambers) < min Then min = Pitch_Mom_25(Alpha_Index, cambers)
            Next Alpha_Index
        Next cambers

        If min > -0.1 Then
            min1 = -0.1
        ElseIf min > -0.2 Then
            min1 = -0.2
        ElseIf min > -0.25 Then
            min1 = -0.25
        ElseIf min > -0.4 Then
            min1 = -0.4
        ElseIf min > -0.5 Then
            min1 = -0.5
        Else
            min1 = -1
        End If

        max1 = -2 * min1

        Call Form1.Plot_VS_Alpha(e, max1, min1, Max_Angle, Min_Angle, 255, 0, 0, Color, "Pitch_Mom_25")

        Y1 = min1
        ' Y1 climbs by −min1/5 from the bottom. With min1 = −0.2, lines fall at −0.2, −0.16, … 0,
        ' and X converts each value to a fraction of the plot height.
        For index = 1 To 6
            X = (Y1 - min1) / (max1 - min1)
            Call Form1.Plot_Horizontal_Grid_Line(e, X, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
            Y1 = Y1 - min1 / 5
        Next index

        ' When the mnuViscous item is unchecked, ten more pitching-moment lines continue upward
        ' from −min1/5 to max1. Otherwise the drag coefficient is plotted on its own scale.
        If Form1.mnuViscous.Checked = False Then
            Y1 = -min1 / 5
            For index = 1 To 10
                X = (Y1 - min1) / (max1 - min1)
                Call Form1.Plot_Horizontal_Grid_Line(e, X, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
                Y1 = Y1 - min1 / 5
            Next index
        Else
            max = Drag_Coef(index, 0)
            For cambers = 0 To Num_Airfoil - 1
                For Alpha_Index = 0 To Num_Alpha
                    If Drag_Coef(Alpha_Index, cambers) > max Then max = Drag_Coef(Alpha_Index, cambers)
                Next Alpha_Index
            Next cambers

            ' Drag picks the first ladder step above its largest value, with the bottom set at
            ' half that value below zero. Eleven lines then run from 0 to max1 in tenths.
            If max < 0.02 Then
                max1 = 0.02
            ElseIf max < 0.025 Then
                max1 = 0.025
            ElseIf max < 0.04 Then
                max1 = 0.04
            ElseIf max < 0.05 Then
                max1 = 0.05
            ElseIf max < 0.08 Then
                max1 = 0.08
            ElseIf max < 0.1 Then
                max1 = 0.1
            Else
                max1 = 0.2
            End If

            min1 = -max1 / 2

            Call Form1.Plot_VS_Alpha(e, max1, min1, Max_Angle, Min_Angle, 0, 255, 0, Color, "Drag_Coef")

            Y1 = 0
            For index = 1 To 11
                X = (Y1 - min1) / (max1 - min1)
                Call Form1.Plot_Horizontal_Grid_Line(e, X, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
                Y1 = Y1 + max1 / 10
            Next index
        End If

        min = Lift_Coef(0, 0) ' Set Initial Values To Smallest
        max = Lift_Coef(0, 0) ' And Largest.
        For cambers = 0 To Num_Airfoil - 1
            For Alpha_Index = 0 To Num_Alpha
                If Lift_Coef(Alpha_Index, cambers) < min Then min = Lift_Coef(Alpha_Index, cambers)
                If Lift_Coef(Alpha_Index, cambers) > max Then max = Lift_Coef(Alpha_Index, cambers)
            Next Alpha_Index
        Next cambers

        ' Lift takes the ladder step just above its largest value, and min1 is always −max1/2. For
        ' example, a peak of 1.3 gives Y2 0.13, which selects 1.5 and −0.75.
        Y2 = max / 10

        If Y2 < 0.1 Then
            max1 = 1
            min1 = -0.5
        ElseIf Y2 < 0.12 Then
            max1 = 1.2
            min1 = -0.6
        ElseIf Y2 < 0.15 Then
            max1 = 1.5
            min1 = -0.75
        ElseIf Y2 < 0.2 Then
            max1 = 2
            min1 = -1
        ElseIf Y2 < 0.25 Then
            max1 = 2.5
            min1 = -1.25
        ElseIf Y2 < 0.3 Then
            max1 = 3
            min1 = -1.5
        ElseIf Y2 < 0.35 Then
            max1 = 3.5
            min1 = -1.75
        Else
            max1 = 4
            min1 = -2
        End If

        Call Form1.Plot_VS_Alpha(e, max1, min1, Max_Angle, Min_Angle, 0, 0, 255, Color, "Lift_Coef")


        ' One vertical grid line is drawn every 4°, so an axis from −8 to 24 gets nine lines.
        For index = Min_Angle To Max_Angle Step 4
            X_Angle = (index - Min_Angle) / (Max_Angle - Min_Angle)
            Call Form1.Plot_Vertical_Grid_Line(e, X_Angle, index, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
        Next index

        ' Left-axis lines are labelled at the bottom, the top, zero and max1/2. With min1 =
        ' −max1/2, zero falls one third of the way up.
        Call Form1.Plot_Horizontal_Grid_Line_Left(e, 0, min1, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
        Call Form1.Plot_Horizontal_Grid_Line_Left(e, 1, max1, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
        X = -min1 / (max1 - min1)
        Call Form1.Plot_Horizontal_Grid_Line_Left(e, X, 0, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)
        X = ((max1 / 2) - min1) / (max1 - min1)
        Call Form1.Plot_Horizontal_Grid_Line_Left(e, X, max1 / 2, max1, min1, Max_Angle, Min_Angle, 0, 0, 0)

        X = -min1 / (max1 - min1) 'Determine Where the Zero DC, L/D and Cl Grid Line is to be drawn
        X1 = (-min1 - (8 * min1 / 5)) / (max1 - min1) 'X and X1 are the fractions of the way up the graph.

        ' A light grey line is drawn at every point in the pending sweep, including both ends,
        ' using New_Num_Alpha rather than Num_Alpha.
        For index = 0 To New_Num_Alpha
            X_Angle = (Angle(index) - Min_Angle) / (Max_Angle - Min_Angle) 'Determine Where the Current Angle of Attack Line is to be drawn.
            Call Plot_Vertical_Angle_Line(e, X_Angle, X, X1, max1, min1, Max_Angle, Min_Angle, 204, 204, 204)
        Next index
        myBrush.Dispose()

AlphaGraphingErrHandler: 
	End Sub
	
	
	''' <summary>
	''' Maps the horizontal fraction X1 into the middle 80% of Picture1's width. With a width of 500
	''' and X1 0.5, x is 250. The line always spans 10% to 90% of the height.
	''' </summary>
	Private Sub Plot_Vertical_Angle_Line(ByRef e As System.Windows.Forms.PaintEventArgs, ByRef X1 As Double, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
		
		On Error GoTo PlotVerticalErrHandler
		Dim x_loc, y_1, y_2 As Integer
		Dim myPen As New Pen(Color.FromArgb(255, Red, Green, Blue))
		
		x_loc = Int(((0.8 * X1) + 0.1) * Picture1.Width)
		y_1 = Int(0.1 * Picture1.Height)
		y_2 = Int(0.9 * Picture1.Height)
		e.Graphics.DrawLine(myPen, x_loc, y_1, x_loc, y_2)
		myPen.Dispose()

PlotVerticalErrHandler: 
		
	End Sub
	''' <summary>
	''' Commits the edits: Num_Alpha takes the pending count, and each angle, scaled by Degree,
	''' fills all three Alpha columns. The progress bar maximum equals the number of points.
	''' </summary>
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        Dim Y1, Y2 As Integer

        Num_Alpha = New_Num_Alpha
        ProgressBarControl.ProgressBar.Maximum = Num_Alpha + 1

        For Y1 = 0 To Num_Alpha
            For Y2 = 0 To 2
                Alpha(Y1, Y2) = Angle(Y1) * Degree
            Next Y2
        Next Y1

        ' A_O_A is clamped into the new first-to-last range, so it stays inside the sweep.
        If A_O_A < Alpha(0, 0) Then A_O_A = Alpha(0, 0)
        If A_O_A > Alpha(Num_Alpha, 0) Then A_O_A = Alpha(Num_Alpha, 0)
        Form1.mnuAlpha.Checked = False

        Me.Close()
    End Sub
End Class
