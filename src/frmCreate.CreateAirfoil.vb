Option Strict Off
Option Explicit On
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form

	'************************************************************************************
	'CCCCCCCCCCCCCCCCCCCC      ReStoRe PreViouS  Parameter  SeTTiNGs  CCCCCCCCCCCCCCCCC
	'************************************************************************************
	Public Sub Restore_Previous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Restore_Previous.Click
		Restore_Parameters()
	End Sub
	'************************************************************************************
	'CCCCCCCCCCCCCCCCCCCCCCCCC      ChangeAO A AdjusT   CCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCC
	'************************************************************************************
	Private Sub Alpha_Adjust_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Alpha_Adjust_Bar.Scroll
		On Error GoTo ERROR_RTN
		' Each scroll unit is 0.01 of the displayed angle and is subtracted from the base. For
		' example, a base of 5.00 with NewValue 200 gives 3.00.
		A_O_A = Degree * (100 * Alpha(Num_Alpha, Airfoil) / Degree - eventArgs.NewValue) / 100

		A_O_A_Display.Text = "AoA" & vbCrLf & FormatNumber(A_O_A / Degree, 2)
		' Denotes the Current  Angle of Attack
		Call Velocity_Draw()
		Exit Sub
ERROR_RTN: 
		MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Alpha_Adjust_Bar_Change subroutine." & vbCrLf & "Please report all errors to errors@wingdesign.example")
	End Sub
	'****************************************************************************************
	'CCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCC        Create     AirfoiL     CCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCC
	'****************************************************************************************
	Public Sub Create_Airfoil()

		On Error GoTo ERROR_RTN
		PleaseWait()
		If Symmetric_Create_Option Then Call Symmetric_Option_Selected() '*** Crement Alpha_Base by AoA to decrement
		'*** Alpha_Base for symmetric airfoils
		Call Velocity_Profile() ' Conduncts calcutions for Mach Local to generate CL and CD properties
		Call Generate_Airfoil() '******* Generates a Geometric Airfoil to Optimize *************
		If ErrorFlag Then
			UnloadWait()
			Exit Sub
		End If

		If Symmetric_Create_Option = False Then
			Dim i As Integer
			i = 2
			' Walks from point 2 while X keeps falling, so i ends on the lowest-X point. X must
			' rise again somewhere, or the index runs past the data.
			Do While Air_Foil_Data_X(i, Airfoil) < Air_Foil_Data_X(i - 1, Airfoil)
				i = i + 1
			Loop
			i = i - 1

			' This is a single correction that moves the zero-lift angle by the leading-edge
			' height over chord. Create_Button_Click repeats the same step until it settles.
			Alpha_Zero(Airfoil) = Alpha_Zero(Airfoil) - Air_Foil_Data_Y(i, Airfoil) / Chord(Airfoil) '  Updates Zero Lift AoA
			UnloadWait()
		Else
			Symmetric_Generation = True '  Denotes that the Airfoil is to be generated symmetrically
			UnloadWait()
		End If
		Exit Sub

ERROR_RTN: 
		UnloadWait()
		MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Create_Airfoil subroutine." & vbCrLf & "Please report all errors to errors@wingdesign.example")
	End Sub
	'************************************************************************************
	'CCCCCCCCCCCCCCCCCCCCCCCCCCC    CreAte    BuTTon   CCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCC
	'************************************************************************************
	Public Sub Create_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Create_Button.Click

		On Error GoTo ERROR_RTN
		Dim Iteration, i, j, k As Integer
		Dim Error_Term As Double

		PleaseWait()
		If Symmetric_Create_Option Then Call Symmetric_Option_Selected() '*** Crement Alpha_Base by AoA to decrement
		'*** Alpha_Base for symmetric airfoils
		Iteration = 1
		Error_Term = 1.0#
		Call Velocity_Profile() ' Conduncts calcutions for Mach Local to generate CL and CD properties
		Call Generate_Airfoil() '******* Generates a Geometric Airfoil to Optimize *************

		If Symmetric_Create_Option = False Then ' Here iterate to central symmetric line
			' Error_Term starts at 1 to force the first pass. At most 49 corrections run, so the
			' loop can end before the offset falls below 1E-6 of chord.
			Do While (Math.Abs(Error_Term) > 0.000001) And Iteration < 50
				j = 2
				Do While Air_Foil_Data_X(j, Airfoil) < Air_Foil_Data_X(j - 1, Airfoil)
					j = j + 1
				Loop
				j = j - 1

				Error_Term = Air_Foil_Data_Y(j, Airfoil) / Chord(Airfoil)
				Alpha_Zero(Airfoil) = Alpha_Zero(Airfoil) - Error_Term
				Call Velocity_Profile()
				Call Generate_Airfoil()
				Iteration = Iteration + 1
			Loop
		Else 'Here Generate Symmetric Airfoil
			' Mirrors the second half onto the first, reversed and with Y negated. With 11 points,
			' points 1 to 5 take points 11 to 7 and point 6 is kept.
			i = Foil_Data_Count(Airfoil)
			For j = 1 To (Foil_Data_Count(Airfoil) - 1) / 2
				Air_Foil_Data_X(j, Airfoil) = Air_Foil_Data_X(i, Airfoil)
				Air_Foil_Data_Y(j, Airfoil) = -Air_Foil_Data_Y(i, Airfoil)
				i = i - 1
			Next j
		End If
		If ContinuousDisplay_Option = False Then
			' Forced on for this one draw and then restored, so the user's display setting is
			' kept.
			ContinuousDisplay_Option = True
			Velocity_Draw() ' Draws Plots to the screen
			ContinuousDisplay_Option = False
		Else
			Call Velocity_Draw() ' Draws Plots to the screen
		End If
		UnloadWait()
		' Reached only when no error occurred, so Restore_Previous returns to the last completed
		' run.
		Save_Parameters()
		Exit Sub
ERROR_RTN: 
		UnloadWait()
		MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Create_Button_Click subroutine." & vbCrLf & "Please report all errors to errors@wingdesign.example")
	End Sub

	Private Sub Calculate_Spline_Coefficients()
		Dim Y_TempCoef, X_TempCoef As Double
		Dim i As Integer
		Dim Temp_X As Double

		On Error GoTo ERROR_RTN

		ErrorFlag = False
		Theta_X(1) = 0.0#
		Y_Temp(1) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) / Chord(Airfoil) '  Has to start here to close the trailing edge
		Spline_Count = 1
		For i = (Foil_Data_Count(Airfoil) - 1) To 1 Step -1
			' Maps X from -Chord/2..Chord/2 onto 0..1. Points outside that range are skipped.
			Temp_X = 0.5 + Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil)
			If (Temp_X >= 0.0#) And (Temp_X <= 1.0#) Then
				' Front-half points closer than 0.25% of chord to the previous point are dropped,
				' while rear-half points are always kept. When i = 1 this reads index 0.
				If (Math.Abs((Air_Foil_Data_X(i, Airfoil) - Air_Foil_Data_X(i - 1, Airfoil)) / Chord(Airfoil)) > 0.0025) Or (Temp_X > 0.5) Then
					Spline_Count = Spline_Count + 1 ' Denotes an increase in the spline points

					Temp_X = 2.0# * Temp_X - 1.0#
					If Temp_X = 1.0# Then
						Theta_X(Spline_Count) = 0.0#
					ElseIf Temp_X = -1.0# Then 
						Theta_X(Spline_Count) = Pi
					Else
						' Equals Acos(Temp_X) written with Atan, so the angle lies in 0 to Pi. For
						' example, Temp_X = 0 gives Pi/2.
						Theta_X(Spline_Count) = Math.Atan(-Temp_X / Math.Sqrt(-Temp_X * Temp_X + 1.0#)) + 2.0# * Math.Atan(1.0#)
					End If

					' Where X(i) is below X(i-1) the angle is moved into Pi to 2*Pi, so the
					' parameter runs once around the section.
					If Air_Foil_Data_X(i, Airfoil) < Air_Foil_Data_X(i - 1, Airfoil) Then Theta_X(Spline_Count) = 2.0# * Pi - Theta_X(Spline_Count) ' Take complement
					Y_Temp(Spline_Count) = Air_Foil_Data_Y(i, Airfoil) / Chord(Airfoil)
				End If
			End If
		Next i
		' If the last kept Y differs from point 1, point 1 is appended at angle 2*Pi to close the
		' curve.
		If Not Y_Temp(Spline_Count) = Air_Foil_Data_Y(1, Airfoil) / Chord(Airfoil) Then ' If ending points are different close the airfoil 
			Spline_Count = Spline_Count + 1
			Y_Temp(Spline_Count) = Air_Foil_Data_Y(1, Airfoil) / Chord(Airfoil) ' so the last point is equal to the first point
			Theta_X(Spline_Count) = 2.0# * Pi 'Take the complement here too
		End If
		' A final angle of 0 is set to 2*Pi so the angles keep rising to the end.
		If Theta_X(Spline_Count) = 0 Then Theta_X(Spline_Count) = 2.0# * Pi
		'*************************************************************################################
		'Calculate Spline Coefficients
		Y_TempCoef = (Y_Temp(2) - Y_Temp(1)) / (Theta_X(2) - Theta_X(1))
		X_TempCoef = (Y_Temp(Spline_Count) - Y_Temp(Spline_Count - 1)) / (Theta_X(Spline_Count) - Theta_X(Spline_Count - 1))
		If ErrorFlag Then MsgBox("There is an error in the calculation of spline coefficients." & vbCrLf & "Execution terminating.")

		Exit Sub

ERROR_RTN: 
		Form1.SaveAllParametersOnError("frmCreate.Calculate_Spline_Coefficients")
	End Sub

	Private Sub Calculate_Surface()
		Dim Delta_X As Double
		Dim Slope, Temp_X As Double
		Dim i, j, i_B As Integer

		On Error GoTo ERROR_RTN

		Scale_Factor = 0.95 * Form1.Big_Picture.Width ' Here do some setup calculations
		Center_X = Form1.Big_Picture.Width / 2
		Center_Y = CInt(CSng(Form1.Big_Picture.Height * Center_Y_Velocity))

		Form1.Airfoil_Draw(0.0#, Form1.Big_Picture) ' Draws All Foils to the screen

		Add_New_X(1) = Air_Foil_Data_X(1, Airfoil)
		Add_New_Y(1) = Air_Foil_Data_Y(1, Airfoil)
		Add_New_X(Add_New_Points) = Air_Foil_Data_X(Foil_Data_Count(Airfoil), Airfoil)
		Add_New_Y(Add_New_Points) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil)

		Delta_X = (Degree * 360) / (Add_New_Points - 1)


		Slope = 0.0#
		For i = Add_New_Points - 1 To 2 Step -1
			Slope = Slope + Delta_X ' Parametric Spline Employed
			' Equals Chord*Cos(Slope)/2, so X stays within half a chord of the centre and points
			' bunch near both ends. Slope = 0 gives +Chord/2.
			Add_New_X(i) = Chord(Airfoil) * (0.5 * (1.0# + Math.Cos(Slope)) - 0.5)
		Next i

		i = Add_New_Points
		' Finds the last point with X below -0.2 of chord, and the points after it are respaced
		' evenly up to the final point. At least one point must lie below that limit.
		Do While Add_New_X(i) >= -0.2 * Chord(Airfoil)
			i = i - 1
		Loop
		i_B = i + 1
		' For example, going from -0.1*Chord at i_B to 0.5*Chord over 12 steps gives 0.05*Chord
		' per step.
		Delta_X = (Add_New_X(Add_New_Points) - Add_New_X(i_B)) / (Add_New_Points - i_B)
		For i = Add_New_Points - 1 To i_B + 1 Step -1
			Add_New_X(i) = Add_New_X(i + 1) - Delta_X
			Temp_X = 0.5 + Add_New_X(i) / Chord(Airfoil)
			Temp_X = 2.0# * Temp_X - 1.0#
			If Temp_X >= 1.0# Then
				Slope = 0.0#
			ElseIf Temp_X <= -1.0# Then
				Slope = Pi
			Else
				Slope = Math.Atan(-Temp_X / Math.Sqrt(-Temp_X * Temp_X + 1.0#)) + 2.0# * Math.Atan(1.0#)
			End If
		Next i

		i = 1
		' Applies the same respacing from point 1 up to the first point below -0.2 of chord.
		Do While Add_New_X(i) >= -0.2 * Chord(Airfoil)
			i = i + 1
		Loop
		i_B = i - 1
		Delta_X = (Add_New_X(1) - Add_New_X(i_B)) / (i_B - 1)
		For i = 2 To i_B - 1
			Add_New_X(i) = Add_New_X(i - 1) - Delta_X
			Temp_X = 0.5 + Add_New_X(i) / Chord(Airfoil)
			Temp_X = 2.0# * Temp_X - 1.0#
			If Temp_X >= 1.0# Then
				Slope = 0.0#
			ElseIf Temp_X <= -1.0# Then
				Slope = Pi
			Else
				Slope = Math.Atan(-Temp_X / Math.Sqrt(-Temp_X * Temp_X + 1.0#)) + 2.0# * Math.Atan(1.0#)
			End If
			Slope = 2.0# * Pi - Slope
		Next i
		Exit Sub

ERROR_RTN: 
		Form1.SaveAllParametersOnError("frmCreate.Calculate_Surface")
	End Sub
End Class
