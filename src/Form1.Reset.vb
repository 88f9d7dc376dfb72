' Puts the program back into its default state and records that state when something goes wrong.
' ResetEverything sets the menu checks, airfoil slots, flow constants, flap, NACA and design
' values, then calls Initialize. Reset_Flap_Parameters and Reset_Modification_Parameters put back
' only the current Airfoil slot, using the same defaults. SaveAllParametersOnError writes the
' current state to Errors.txt under Current_Directory through file number 1. The About and
' Register handlers redraw with Display only when the current slot holds foil data, and Reset All
' asks for confirmation before calling ResetEverything and then BlankDisplay.
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Per-airfoil arrays are filled for slots 0 to 2. A runtime error jumps to the handler, which
	''' skips every assignment after the failing line.
	''' </summary>
	Private Sub ResetEverything()

		'this resets everything.  Probably needed only for development and debug work

		On Error GoTo ErrorHandler

		Recalculation_Flag = True
		Rescale_Flag = False
		ErrorFlag = False
		Recalculate_All_Flag = False

		mnuInviscid.Checked = True
		mnuViscous.Checked = False
		mnuReynoldsNumber.Checked = True
		mnuConstantLift.Checked = False
		mnuWing.Checked = False
		mnuKarmanTsien.Checked = False

		mnuShowAirfoilPoints.Checked = False


		' Only the first slot is usable after a reset, matching Num_Airfoil = 1 and the zero-based
		' Airfoil = 0 set below.
		mnuSymbolSelected = True
		btnAirfoil1.Enabled = True
		btnAirfoil2.Enabled = False
		btnAirfoil3.Enabled = False

		mnuAirfoil_1.Checked = True
		mnuAirfoil_2.Checked = False
		mnuAirfoil_3.Checked = False

		mnuAirfoil_1.Text = "Airfoil 1"
		mnuAirfoil_2.Text = "Airfoil 2"
		mnuAirfoil_3.Text = "Airfoil 3"

		'this is really a throw away.  It is fully set by the form resize procedure
		Airfoil_Screen_Width = 1
		Parameter_Screen_Thin_Width = 1
		Parameter_Screen_Thick_Width = 2
		Circle_Screen_Small = 4
		Circle_Screen_Medium = 6
		Circle_Screen_Large = 8
		Screen_Font_Size = 8
		Center_Y_Boundary = 0.66
		Center_Y_PressureGamma = 0.75
		Center_Y_Velocity = 0.825

		Num_Airfoil = 1
		Airfoil = 0


		'Agrees to better than .0001 percent
		Pi = 4 * Atan(1)
		Degree = Atan(1) / 45 '= Pi/180
		Num_Alpha = 8
		Dim Delta_Alpha As Double
		' With Num_Alpha = 8 this is 30/8 = 3.75 degrees, so the nine angles set below run from -8
		' to 22 degrees.
		Delta_Alpha = (30 * Degree) / (Num_Alpha)

		Dim I, J As Integer


		'these are throw aways
		'these get reset prior to every calculation
		With ProgressBarControl
			.ProgressBar.Minimum = 0
			' One step per angle (0 to Num_Alpha) plus one, giving a maximum of 9.
			.ProgressBar.Maximum = Num_Alpha + 1
			.ProgressBar.Step = 1
		End With

		Rho = 0.0023769
		MSL = 0
		Viscosity = 0.000000375

		For J = 0 To 2
			Chord(J) = 4
			Washout(J) = 0
		Next

		For I = 0 To Num_Alpha
			For J = 0 To 2
				Reynolds(I, J) = 3000000.0#
				' J = 0 runs first, so Reynolds(I, 0) is already set when every slot reads it.
				' Example: 3000000 * 0.000000375 / (0.0023769 * 4) = 1.125 / 0.0095076, about
				' 118.3, the same for all slots.
				Free_Stream(I, J) = Reynolds(I, 0) * Viscosity / (Rho * Chord(0))
				Alpha(I, J) = -8 * Degree + I * Delta_Alpha
			Next
		Next

		' With the defaults this gives about 118.3 / 1116.45, roughly 0.106.
		Mach = Free_Stream(0, 0) / 1116.4455089470332


		A_O_A = 0
		Rescale_Flag = True
		' The bar works in hundredths of a degree: (22 - (-8)) * 100 = 3000, plus LargeChange - 1.
		Alpha_Adjust_Bar.Maximum = ((Alpha(Num_Alpha, 0) - Alpha(0, 0)) * 100 / Degree) + Alpha_Adjust_Bar.LargeChange - 1
		' The value counts down from the highest angle, so with A_O_A = 0 it is 100 * 22 = 2200.
		' The string from Str is converted implicitly to the integer Value.
		Alpha_Adjust_Bar.Value = Str(100 * Alpha(Num_Alpha, 0) / Degree - A_O_A * 100 / Degree)
		Rescale_Flag = False

		Velocity_Scale = 1000

		' Called after the flow values above are set and before the per-slot data counts, file
		' names and headers are cleared.
		Initialize()
		For I = 0 To 2
			Foil_Data_Count(I) = 0
			Data_File(I) = ""
			Header(I) = ""
		Next
		Lower_LaminarTurbulent_Transition = 1
		Upper_LaminarTurbulent_Transition = 1
		Roughness = 0


		' Same defaults as Reset_Flap_Parameters, but applied to all three slots, so the two must
		' be changed together.
		For I = 0 To 2
			Original_Foil_Data_Count(I) = 0
			Flap_Creation_Flag(I) = False
			Hinge_X(I) = 0.7
			BreakPoint_X(I) = 0.7
			Hinge_Y(I) = 0
			Flap_Angle(I) = 0
			Flap_Type(I) = 1
		Next I

		Osh_Xc = -0.065
		Osh_Yc = 0
		Osh_Xt = 1.054
		Osh_Yt = 0
		Osh_Angle = 0
		Osh_D = 0.26

		NACA_Thickness = 12
		NACA_Type = 4
		NACA_MaxMean = 0
		NACA_MaxMeanPosition = 0
		For I = 1 To 3
			NACA_Design_Cl(I) = 0
			NACA_MeanLine(I) = 1 'percent Meanline
		Next
		For J = 0 To 2
			NACA_Design_Cl(J) = 0
			NACA_MeanLine(J) = 1 'percent Meanline
			Mod_Creation_Flag(J) = False
			Original_Name_Mod(J) = ""
			Six_Digit_Mod(J) = True
			For I = 1 To 3
				Design_Cl_Mod(I, J) = 0
				MeanLine_Mod(I, J) = 1
				MaxMean_Mod(I, J) = 0
				MaxMeanPosition_Mod(I, J) = 0
			Next
		Next

		'these are throw aways
		'these get reset prior to calculation
		Symmetric_Create_Option = True



		ContinuousSlope_Option = True
		TrailingEdgeAdjust_Option = True
		ContinuousDisplay_Option = True


		' Each slot gets the same design. Twelve slope breakpoints are set at Theta_Slope 16 up to
		' 76, and the last six slopes are the first six negated in reverse order. The bottom end
		' slope and bottom recovery slope are the top values with the sign flipped.
		For J = 0 To 2
			Design_Name(J) = "Default Symmetric"
			End_V(J) = 0.7612
			End_Slope_Top(J) = 0.443
			Top_Pressure_Recovery(J) = 1.22581822820098
			Top_Pressure_Recovery_Slope(J) = 1.5
			End_Slope_Bottom(J) = -0.443
			Bottom_Pressure_Recovery(J) = 1.22581822820098
			Bottom_Pressure_Recovery_Slope(J) = -1.5
			Alpha_Zero(J) = 0.0000001
			Slope(1, J) = 0.0318309889444078
			Theta_Slope(1, J) = 16
			Slope(2, J) = 0.0318309889444078
			Theta_Slope(2, J) = 26
			Slope(3, J) = 0.0318309889444078
			Theta_Slope(3, J) = 31
			Slope(4, J) = 0.0477464834166116
			Theta_Slope(4, J) = 38
			Slope(5, J) = 0.0636619778888155
			Theta_Slope(5, J) = 41
			Slope(6, J) = 0.0954929668332233
			Theta_Slope(6, J) = 43
			Slope(7, J) = -0.0954929668332233
			Theta_Slope(7, J) = 49
			Slope(8, J) = -0.0636619778888155
			Theta_Slope(8, J) = 51
			Slope(9, J) = -0.0477464834166116
			Theta_Slope(9, J) = 54
			Slope(10, J) = -0.0318309889444078
			Theta_Slope(10, J) = 61
			Slope(11, J) = -0.0318309889444078
			Theta_Slope(11, J) = 66
			Slope(12, J) = -0.0318309889444078
			Theta_Slope(12, J) = 76
		Next J

		GrossWeight = 1500
		' 880 / 3 is about 293.3.
		MaxSpeed = 880 / 3 'approx.  solve with pitot prandtle later
		WingSpan = 26 ' feet

		On Error GoTo 0
		Exit Sub

ErrorHandler: 
		' After the message, control falls through to End Sub, so the state is left partly reset.
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Reset subroutine." & vbCrLf & "Please report all errors to support@wingdesign.example")

	End Sub

	''' <summary>
	''' Resets only the slot indexed by Airfoil, using the same values as the all-slot loop in
	''' ResetEverything. Any error reaches an empty handler, and the sub returns silently.
	''' </summary>
	Private Sub Reset_Flap_Parameters()

		On Error GoTo ErrorHandler

		Original_Foil_Data_Count(Airfoil) = 0
		Flap_Creation_Flag(Airfoil) = False
		Hinge_X(Airfoil) = 0.7
		BreakPoint_X(Airfoil) = 0.7
		Hinge_Y(Airfoil) = 0
		Flap_Angle(Airfoil) = 0
		Flap_Type(Airfoil) = 1
		On Error GoTo 0
		Exit Sub

ErrorHandler: 

	End Sub

	Private Sub Reset_Modification_Parameters()

		Dim J As Integer

		On Error GoTo ErrorHandler

		' The first index of the _Mod arrays is 1 to 3 and the second is the airfoil slot, the
		' same layout as in ResetEverything.
		Mod_Creation_Flag(Airfoil) = False
		Original_Name_Mod(Airfoil) = ""
		Six_Digit_Mod(Airfoil) = True
		For J = 1 To 3
			Design_Cl_Mod(J, Airfoil) = 0
			MeanLine_Mod(J, Airfoil) = 1
			MaxMean_Mod(J, Airfoil) = 0
			MaxMeanPosition_Mod(J, Airfoil) = 0
		Next

		On Error GoTo 0
		Exit Sub

ErrorHandler: 

	End Sub

	Sub SaveAllParametersOnError(ByRef ErrorLocation As String)
		'this sub will save all of the data of the problem 
		'so that I can evaluate errors

		Dim I, J, K As Integer
		' Captured before the On Error statement below, because executing On Error clears Err.
		Dim ErrorNumber As Integer = Err.Number

		On Error GoTo ErrorHandler

		' OpenMode.Output replaces any earlier Errors.txt. Current_Directory is joined directly,
		' so it must already end with a path separator.
		FileOpen(1, Current_Directory & "Errors.txt", OpenMode.Output)

		PrintLine(1, "Error in subroutine " & ErrorLocation)
		PrintLine(1, "Error number: " & Str(ErrorNumber))
		PrintLine(1)
		PrintLine(1, "Num_Airfoil = " & Str(Num_Airfoil))
		PrintLine(1, "Airfoil = " & Str(Airfoil))
		PrintLine(1, "AoA(0) = " & FormatNumber(Alpha(0, Airfoil) / Degree, 2))
		PrintLine(1, "AoA(Num_Alpha) = " & FormatNumber(Alpha(Num_Alpha, Airfoil) / Degree, 2))
		PrintLine(1)

		' Only the loaded slots 0 to Num_Airfoil - 1 are dumped.
		For K = 0 To Num_Airfoil - 1
			PrintLine(1, "Foil_Data_Count = " & Str(Foil_Data_Count(K)), "Data_File = " & Data_File(K))
			PrintLine(1)
			PrintLine(1, Header(K))
			For J = 1 To Foil_Data_Count(K)
				' Coordinates are written as fractions of chord, with X shifted by 0.5. For chord
				' 4, stored X -2 prints as 0 and X 2 prints as 1. Comma-separated PrintLine
				' arguments land in separate print zones.
				PrintLine(1, (Air_Foil_Data_X(J, K)) / Chord(K) + 0.5, Air_Foil_Data_Y(J, K) / Chord(K))
			Next

			PrintLine(1)

			PrintLine(1, "Lift_Coef", "Drag_Coef", "Reynolds", "Up_Sep_Len", "Low_Sep_Len", "Up_Tran_Len", "Low_Tran_Len")
			For I = 0 To Num_Alpha
				PrintLine(1, FormatNumber(Lift_Coef(I, K), 3), FormatNumber(Drag_Coef(I, K), 3), FormatNumber(Reynolds(I, K), 0), FormatNumber(Upper_Separation_Length(I, K), 3), FormatNumber(Lower_Separation_Length(I, K), 3), FormatNumber(Upper_Transition_Length(I, K), 3), FormatNumber(Lower_Transition_Length(I, K), 3))
			Next

			PrintLine(1)

			PrintLine(1, "Hinge_X =" & Str(Hinge_X(K)))
			PrintLine(1, "BreakPoint_X =" & Str(BreakPoint_X(K)))
			PrintLine(1, "Hinge_Y =" & Str(Hinge_Y(K)))
			PrintLine(1, "Flap_Angle =" & Str(Flap_Angle(K)))
			PrintLine(1, "Flap_Type =" & Str(Flap_Type(K)))
			PrintLine(1)
		Next

		PrintLine(1)


		' Only mnuInviscid is read. The viscous line is written as its opposite, not read from
		' mnuViscous.
		If mnuInviscid.Checked = True Then
			PrintLine(1, "mnuInviscid.Checked = True")
			PrintLine(1, "mnuViscous.Checked = False")
		Else
			PrintLine(1, "mnuInviscid.Checked = False")
			PrintLine(1, "mnuViscous.Checked = True")
		End If

		If mnuReynoldsNumber.Checked = True Then
			PrintLine(1, "mnuReynoldsNumber.Checked = True")
		Else
			PrintLine(1, "mnuReynoldsNumber.Checked = False")
		End If

		If mnuConstantLift.Checked = False Then
			PrintLine(1, "mnuConstantLift.Checked = False")
		Else
			PrintLine(1, "mnuConstantLift.Checked = True")
		End If

		If mnuWing.Checked = False Then
			PrintLine(1, "mnuWing.Checked = False")
		Else
			PrintLine(1, "mnuWing.Checked = True")
		End If

		If mnuKarmanTsien.Checked = False Then
			PrintLine(1, "mnuKarmanTsien.Checked = False")
		Else
			PrintLine(1, "mnuKarmanTsien.Checked = True")
		End If

		PrintLine(1)

		' Only the first checked airfoil item is written, and nothing is written if none is
		' checked.
		If mnuAirfoil_1.Checked = True Then
			PrintLine(1, "mnuAirfoil_1.Checked = True")
		ElseIf mnuAirfoil_2.Checked = True Then
			PrintLine(1, "mnuAirfoil_2.Checked = True")
		ElseIf mnuAirfoil_3.Checked = True Then
			PrintLine(1, "mnuAirfoil_3.Checked = True")
		End If

		PrintLine(1)

		For J = 0 To Num_Airfoil - 1
			PrintLine(1, "Chord = " & Str(Chord(J)), "Washout = " & Str(Washout(J)))
		Next

		' Overwrites the shared Mach with a value recomputed from Free_Stream(0, 0) before
		' printing it.
		Mach = Free_Stream(0, 0) / 1116.4455089470332

		PrintLine(1, "Mach = " & Str(Mach))

		PrintLine(1)

		PrintLine(1, "Lower_LaminarTurbulent_Transition =" & Str(Lower_LaminarTurbulent_Transition))
		PrintLine(1, "Upper_LaminarTurbulent_Transition =" & Str(Upper_LaminarTurbulent_Transition))
		PrintLine(1, "Roughness =" & Str(Roughness))

		PrintLine(1)
		PrintLine(1, "Osh_Xc =" & Str(Osh_Xc))
		PrintLine(1, "Osh_Yc =" & Str(Osh_Yc))
		PrintLine(1, "Osh_Xt =" & Str(Osh_Xt))
		PrintLine(1, "Osh_Yt =" & Str(Osh_Yt))
		PrintLine(1, "Osh_Angle =" & Str(Osh_Angle))
		PrintLine(1, "Osh_D =" & Str(Osh_D))
		PrintLine(1)
		PrintLine(1, "NACA_Thickness =" & Str(NACA_Thickness))
		PrintLine(1, "NACA_Type =" & Str(NACA_Type))
		PrintLine(1, "NACA_MaxMean =" & Str(NACA_MaxMean))
		PrintLine(1, "NACA_MaxMeanPosition =" & Str(NACA_MaxMeanPosition))
		' Prints indices 1 to 3, matching the NACA loop in ResetEverything rather than the 0 to 2
		' slot loop.
		For I = 1 To 3
			PrintLine(1, "NACA_Design_Cl =" & Str(NACA_Design_Cl(I)))
			PrintLine(1, "NACA_MeanLine =" & Str(NACA_MeanLine(I)))
		Next
		PrintLine(1)
		PrintLine(1, "GrossWeight =" & Str(GrossWeight))
		PrintLine(1, "MaxSpeed =" & Str(MaxSpeed))
		PrintLine(1, "WingSpan =" & Str(WingSpan))

		' The file is closed before the blocking message box is shown.
		FileClose(1)
		MsgBox("An unexpected error occured in the " & ErrorLocation & " subroutine." & vbCrLf & "A file containing all of the applicable data and setting" & vbCrLf & "has been create.  It is:" & vbCrLf & Current_Directory & "Errors.txt" & vbCrLf & vbCrLf & "Please contact wingdesign.example by E-mail," & vbCrLf & vbCrLf & "describing what calculations were in progress, and" & vbCrLf & "include the Error.txt file as an attachment to the E-mail." & vbCrLf & "If the error is reproducible and caused by AeroFoil, you will" & vbCrLf & "receive a free upgrade.")
		On Error GoTo 0

		Exit Sub

ErrorHandler: 
		' Closing file 1 keeps whatever lines were written before the second error.
		FileClose(1)
		MsgBox("An unexpected error occured in the " & ErrorLocation & " subroutine." & vbCrLf & "but an additional error occured while attempting to save data" & vbCrLf & "for error evaluation.  It was not possible to save all data." & vbCrLf & "A file containing all of the saved data and settings" & vbCrLf & "has been create.  It is:" & vbCrLf & Current_Directory & "Errors.txt" & vbCrLf & vbCrLf & "Please contact wingdesign.example by E-mail," & vbCrLf & vbCrLf & "describing what calculations were in progress, and" & vbCrLf & "include the Error.txt file as an attachment to the E-mail." & vbCrLf & "If the error is reproducible and caused by AeroFoil, you will" & vbCrLf & "receive a free upgrade.")
		On Error GoTo 0

	End Sub

	Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
		If Foil_Data_Count(Airfoil) <> 0 Then
			' The picture is replaced by the clipboard image only while the current slot holds
			' foil data. The same condition later decides whether Display redraws.
			Big_Picture.Image = My.Computer.Clipboard.GetImage
		End If

		Me.Refresh()
		frmAbout.ShowDialog()
		Me.Refresh()

		If Foil_Data_Count(Airfoil) <> 0 Then
			Display()
		End If

	End Sub

	Sub mnuRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRegister.Click
		' As in About, the picture is replaced only when a foil is loaded.
		If Foil_Data_Count(Airfoil) <> 0 Then
			Big_Picture.Image = My.Computer.Clipboard.GetImage
			Me.Refresh()
		End If
		' ShowDialog blocks until the dialog closes. The refresh and the conditional Display then
		' redraw the form.
		frmRegister.ShowDialog()
		Me.Refresh()
		If Foil_Data_Count(Airfoil) <> 0 Then
			Display()
		End If

	End Sub

	Public Sub mnuResetAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetAll.Click
		Dim Message As String

		Message = "Do you really want to reset everything?"
		' Only an explicit No cancels. With YesNo buttons, the only other answer is Yes.
		If MsgBox(Message, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Text) = MsgBoxResult.No Then
			Exit Sub
		End If

		ResetEverything()
		' Runs after ResetEverything, so the display is blanked once Foil_Data_Count has been
		' zeroed for every slot.
		BlankDisplay()

	End Sub
End Class
