Option Strict Off
Option Explicit On
''' <summary>
''' Dialog that edits the shared Reynolds number, free-stream velocity, chord and altitude. Load
''' saves the shared state and normalizes the airfoil coordinates, OK copies the edited values to
''' every airfoil and rescales, and Cancel restores the saved copies. Only Reynolds(0, 0),
''' Free_Stream(0, 0) and Chord(0) are edited while the form is open.
''' </summary>
Friend Class frmReynoldsNumberCalculator
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The save arrays take airfoil indices 0 to 2 and point indices up to 250. Num_Airfoil must
	''' not exceed 3 and Foil_Data_Count must not exceed 250, or Load raises an index error.
	''' </summary>
	Dim Air_Foil_Data_X_Save(250, 2) As Double
	Dim Air_Foil_Data_Y_Save(250, 2) As Double
	Dim MSL_Save, Rho_Save, Viscosity_Save As Double
	Dim Mach_Save As Double
	Dim Chord_Save(2) As Double
	''' <summary>
	''' The Alpha index runs 0 to 30 here, so Num_Alpha must not exceed 30.
	''' </summary>
	Dim Reynolds_Save(30, 2) As Double
	Dim Free_Stream_Save(30, 2) As Double
	Dim Temperature As Double
	
	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		
		' Replaces Form1's Big_Picture image with the clipboard contents. Clipboard.GetImage
		' returns Nothing when the clipboard holds no image.
		My.Forms.Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage

		' Current_Directory must end with a path separator because "Help\" is appended directly.
		' The final 1 asks ShellExecute to show the window normally.
		ShellExecute(0, vbNullString, "HelpReynolds.htm", vbNullString, Current_Directory & "Help\", 1)
	End Sub
	
	
	
	
	''' <summary>
	''' The saves must run before the normalization below, because Cancel restores from these copies
	''' rather than reversing the scaling.
	''' </summary>
	Private Sub frmReynoldsNumberCalculator_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


		Dim Alpha, Index As Integer

		On Error GoTo ErrorFrmReyn

		'                           Save current values of the free stream, Reynolds Number, chord, Mach number and 
		'                           altitude in case the cancel key is pressed.

		MSL_Save = MSL : Rho_Save = Rho : Viscosity_Save = Viscosity
		Mach_Save = Mach
		For Index = 0 To Num_Airfoil - 1
			Chord_Save(Index) = Chord(Index)
			' Alpha runs 0 to Num_Alpha inclusive, while the airfoil points below run 1 to
			' Foil_Data_Count.
			For Alpha = 0 To Num_Alpha
				Reynolds_Save(Alpha, Index) = Reynolds(Alpha, Index)
				Free_Stream_Save(Alpha, Index) = Free_Stream(Alpha, Index)
			Next Alpha
		Next Index

		'                           Save the current values of the airfoil arrays in case the
		'                           cancel key is pressed.

		For Index = 0 To Num_Airfoil - 1
			For Alpha = 1 To Foil_Data_Count(Index)
				Air_Foil_Data_X_Save(Alpha, Index) = Air_Foil_Data_X(Alpha, Index)
				Air_Foil_Data_Y_Save(Alpha, Index) = Air_Foil_Data_Y(Alpha, Index)
			Next Alpha
		Next Index

		'                           Convert to Free Stream coordinates by normalizing to the current chord

		For Index = 0 To Num_Airfoil - 1
			For Alpha = 1 To Foil_Data_Count(Index)
				' Example: X = -1 ft with a 4 ft chord gives 0.5 + -1 / 4 = 0.25. OK applies the
				' inverse with the new chord. A chord of zero gives Infinity or NaN rather than an
				' error.
				Air_Foil_Data_X(Alpha, Index) = 0.5 + Air_Foil_Data_X(Alpha, Index) / Chord(Index)
				Air_Foil_Data_Y(Alpha, Index) = Air_Foil_Data_Y(Alpha, Index) / Chord(Index)
			Next Alpha
		Next Index

		'                           Display the current values in the text boxes and set the scroll bars to the correct
		'                           positions.

		Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
		Altitude.Text = FormatNumber(MSL, 0) & " ft"
		AltitudeSI.Text = FormatNumber(MSL * 0.3048, 0) & " m"
		Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
		Airfoil_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
		Inches.Text = FormatNumber(Chord(0) * 12.0#, 2) & " inches"
		Metre.Text = FormatNumber(0.3048 * Chord(0), 3) & " m"
		' Density in slugs/ft^3. At 0 ft it is 0.00237689, and the factor 515.3788184 below turns
		' that into about 1.225 kg/m^3.
		Rho = ((1 - (0.000006875347 * MSL)) ^ 4.2561) * 0.00237689
		Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
		DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
		' Temperature in F falls about 3.566 F per 1000 ft, for example 59 F at 0 ft and about
		' 23.3 F at 10000 ft.
		Temperature = 59 - (0.00356616 * MSL)
		OAT.Text = FormatNumber(Temperature, 1) & " F"
		OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"
		' Viscosity is not recomputed here. The value already held is shown and stays in use until
		' an altitude change recomputes it.
		Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
		ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"
		' Speed of sound is the square root of 2403.0835 times the Rankine temperature. At 59 F
		' that is sqrt(2403.0835 * 518.688), about 1116 ft/sec, so 100 ft/sec shows Mach 0.090.
		MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		If Reynolds_Number_Calculation.Checked = True Then
			' In this mode Number_Bar holds Reynolds number / 2000, so 1,000,000 sits at 500. A
			' value outside 1 to 10049 raises an error that goes to the handler.
			Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
		Else
			Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
		End If
		' Altitude_Bar is in whole feet. Chord_Length_Bar is in hundredths of an inch, so a 4 ft
		' chord is 4 * 1200 = 4800.
		Altitude_Bar.Value = Int(MSL)
		Chord_Length_Bar.Value = Int(Chord(0) * 1200)
		Number_Bar.Refresh()
		Altitude_Bar.Refresh()
		Chord_Length_Bar.Refresh()
		Exit Sub
ErrorFrmReyn:
		Select_Error()
		Stop
		' Resume Next continues with the statement after the one that failed, so the rest of the
		' procedure still runs after Select_Error.
		Resume Next
	End Sub
	
	
	''' <summary>
	''' Both radio buttons raise CheckedChanged on each switch, and neither handler tests Checked.
	''' This handler and Velocity_Calculation_CheckedChanged therefore both run, and the bar
	''' position ends as set by whichever runs last.
	''' </summary>
	Private Sub Reynolds_Number_Calculation_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Reynolds_Number_Calculation.CheckedChanged

		'                           Put the current Reynolds Number on the scroll bar and display it in the text box

		On Error GoTo ErrorFrmRey

		Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
		Reynold.Text = FormatNumber(Reynolds(0, 0), 0)

		'                           Calculate the new velocity and display it

		Free_Stream(0, 0) = Reynolds(0, 0) * Viscosity / (Rho * Chord(0))
		Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
		MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Exit Sub
ErrorFrmRey:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub Velocity_Calculation_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Velocity_Calculation.CheckedChanged

		'                           Put the current velocity on the scroll bar and display it in the text box

		On Error GoTo ErrorFrmVelE

		' In velocity mode Number_Bar holds ft/sec * 20, one step per 0.05 ft/sec, so 100 ft/sec
		' sits at 2000.
		Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
		Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
		MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)

		'                           Calculate the new Reynolds Number and display it

		Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity
		Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
		Exit Sub
ErrorFrmVelE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	
	''' <summary>
	''' This handles Scroll rather than ValueChanged, so the Value assignments made by the other
	''' handlers do not re-enter it.
	''' </summary>
	Private Sub Number_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Number_Bar.Scroll

		On Error GoTo ErrorNum_ChangeE

		'                           Update the free stream and Reynolds Number in response to a scroll bar change

		If Reynolds_Number_Calculation.Checked Then
			' A bar position of 500 gives a Reynolds number of 1,000,000.
			Reynolds(0, 0) = eventArgs.NewValue * 2000
			' Velocity comes from V = Re * mu / (rho * c).
			Free_Stream(0, 0) = Reynolds(0, 0) * Viscosity / (Rho * Chord(0))
		End If
		If Velocity_Calculation.Checked Then
			Free_Stream(0, 0) = eventArgs.NewValue / 20
			' Re = V * rho * c / mu. For example, 100 ft/sec, sea-level density, a 1 ft chord and
			' mu of about 3.748E-7 give about 634,000.
			Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity
		End If

		'                           Display the current values of the Reynolds Number and free stream

		Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
		Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
		MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Exit Sub
ErrorNum_ChangeE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub Reynold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Reynold.Click

		Dim X As Double
		On Error GoTo ErrorSelReynE

		'                           Manual input for the Reynolds Number

		X = InputBox("Reynolds Number")
		' InputBox returns a string that is converted to Double. An empty reply fails conversion
		' and goes to the handler, and Resume Next reaches this test with X = 0, so the range
		' message appears. The bounds match Number_Bar's user-reachable positions, 10 to 10000
		' (Maximum - LargeChange + 1), times 2000.
		If X >= 20000.0# And X <= 20000000.0# Then
			Reynolds(0, 0) = X

			'                           Update the free stream and Reynolds Number 

			Free_Stream(0, 0) = Reynolds(0, 0) * Viscosity / (Rho * Chord(0))

			'                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
			'                           selection otherwise change it to the velocity.

			If Reynolds_Number_Calculation.Checked = True Then
				Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
			Else
				Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
			End If

			'                     Display the current values of the Reynolds Number and free stream

			Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
			Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
			MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Else
			MsgBox("The allowable range is between" & vbCrLf & " 20000 and 20000000.")
		End If
		Exit Sub
ErrorSelReynE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub Free_Stream_Velocity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Free_Stream_Velocity.Click

		Dim X As Double

		On Error GoTo ErrorFree_Velocity_ClickE

		'                           Manual input for free stream velocity

		X = InputBox("Free Stream Velocity (ft/sec)")
		' 500 ft/sec is the velocity-mode top of Number_Bar, 10000 / 20.
		If X >= 0.1 And X <= 500 Then
			Free_Stream(0, 0) = X

			'                           Update Reynolds Number 

			Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

			'                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
			'                           selection otherwise change it to the velocity.

			If Reynolds_Number_Calculation.Checked = True Then
				Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
			Else
				Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
			End If

			'                     Display the current values of the Reynolds Number and free stream

			Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
			Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
			MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0.1 and 500 ft/sec.")
		End If
		Exit Sub
ErrorFree_Velocity_ClickE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub MPS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MPS.Click

		Dim X As Double

		On Error GoTo ErrorMPS_ClickE

		'                           Manual input for free stream velocity

		X = InputBox("Free Stream Velocity (m/sec)")
		' 152 m/sec is about 498.7 ft/sec, just inside the 500 ft/sec limit.
		If X >= 0.1 And X <= 152 Then
			Free_Stream(0, 0) = X / 0.3048

			'                           Update Reynolds Number 

			Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

			'                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
			'                           selection otherwise change it to the velocity.

			If Reynolds_Number_Calculation.Checked = True Then
				Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
			Else
				Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
			End If

			'                     Display the current values of the Reynolds Number and free stream

			Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
			Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
			MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0.1 and 152 m/sec.")
		End If
		Exit Sub
ErrorMPS_ClickE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub MPH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MPH.Click

		Dim X As Double

		On Error GoTo ErrorMPH_ClickE

		'                           Manual input for free stream velocity

		X = InputBox("Free Stream Velocity (miles per hour)")
		' 340.9 mph is 500 ft/sec: 500 * 3600 / 5280 = 340.91.
		If X >= 0.1 And X <= 340.9 Then
			Free_Stream(0, 0) = X * 5280 / 3600

			'                           Update Reynolds Number 

			Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

			'                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
			'                           selection otherwise change it to the velocity.

			If Reynolds_Number_Calculation.Checked = True Then
				Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
			Else
				Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
			End If

			'                     Display the current values of the Reynolds Number and free stream

			Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
			Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
			MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0.1 and 340.9 miles per hour.")
		End If
		Exit Sub
ErrorMPH_ClickE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	
	
	Private Sub Altitude_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Altitude_Bar.Scroll

		Dim Temp As Double

		On Error GoTo ErrorAltitude_Bar_ChangeE

		'                           Change the text and friction coefficients to correspond with a
		'                           scroll bar change.

		MSL = eventArgs.NewValue
		Altitude.Text = FormatNumber(eventArgs.NewValue, 0) & " ft"
		AltitudeSI.Text = FormatNumber(MSL * 0.3048, 0) & " m"
		Rho = ((1 - (0.000006875347 * eventArgs.NewValue)) ^ 4.2561) * 0.00237689
		Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
		Temp = 59 - (0.00356616 * eventArgs.NewValue)
		Temperature = Temp
		OAT.Text = FormatNumber(Temp, 1) & " F"
		' Viscosity is in lb-sec/ft^2, using the Rankine temperature Temp + 459.7. At 59 F it is
		' about 3.748E-7, and the factor 47.88026 turns that into about 1.795E-5 Pa-sec.
		Viscosity = 3.1700000000000004E-11 * ((Temp + 459.7) ^ 1.5) * 734.7 / (Temp + 675)
		Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
		DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
		OATSI.Text = FormatNumber((Temp - 32) * 5 / 9, 1) & " C"

		ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"

		'                           Find the new Reynolds Number based on the new viscosity and
		'                           density. The free stream velocity is held constant.

		Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

		'                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
		'                           selection otherwise change it to the velocity.

		If Reynolds_Number_Calculation.Checked Then
			Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
		Else
			Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
		End If

		'                     Display the current values of the Reynolds Number and free stream

		Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
		Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
		MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temp + 459.688)) ^ 0.5), 3)
		Exit Sub
ErrorAltitude_Bar_ChangeE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub Altitude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Altitude.Click

		Dim X As Double

		On Error GoTo ErrorAltitude_ClickE

		'                           Manual input for current elevation in feet

		X = InputBox("Altitude (feet)")
		' 32000 ft lies within the bar's user-reachable top of 32800 (32999 - 200 + 1).
		If X >= 0 And X <= 32000 Then

			'                           Recalculate the density, viscosity, free stream velocity and
			'                           Reynolds Number

			MSL = X
			Altitude_Bar.Value = Int(X)
			Altitude.Text = FormatNumber(X, 0) & " ft"
			AltitudeSI.Text = FormatNumber(X * 0.3048, 0) & " m"
			Rho = ((1 - (0.000006875347 * X)) ^ 4.2561) * 0.00237689
			Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
			Temperature = 59 - (0.00356616 * X)
			OAT.Text = FormatNumber(Temperature, 1) & " F"
			Viscosity = 3.1700000000000004E-11 * ((Temperature + 459.7) ^ 1.5) * 734.7 / (Temperature + 675)
			Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
			DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
			OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"

			ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"

			'                           Calculate the Reynolds Number Based on the Current Free Stream
			'                           Velocity and new air density and viscosity.

			Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity
			
			'                           Move the bar calculator bar to correspond with the current selection.
			
			If Reynolds_Number_Calculation.Checked Then
				Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
			Else
				Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
			End If
			
			'                     Display the current values of the Reynolds Number and free stream
			
			Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
			Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
			MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 feet and 32000 feet.")
		End If
		Exit Sub
ErrorAltitude_ClickE:
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	Private Sub AltitudeSI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AltitudeSI.Click
        Dim X As Double

        On Error GoTo ErrorAltitude_ClickE

        '                           Manual input for current elevation in metres
        X = InputBox("Altitude (m)")
        ' 9997 m is 32798.6 ft, so Int(MSL) stays within the bar's range.
        If X >= 0 And X <= 9997 Then
            '                           Recalculate the density, viscosity, free stream velocity and
            '                           Reynolds Number

            MSL = X / 0.3048
            ' MSL keeps the fractional feet; only the bar position is truncated.
            Altitude_Bar.Value = Int(MSL)
            Altitude.Text = FormatNumber(MSL, 0) & " ft"
            AltitudeSI.Text = FormatNumber(X, 0) & " m"
            Rho = ((1 - (0.000006875347 * MSL)) ^ 4.2561) * 0.00237689
            Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
            Temperature = 59 - (0.00356616 * MSL)
            OAT.Text = FormatNumber(Temperature, 1) & " F"
            Viscosity = 3.1700000000000004E-11 * ((Temperature + 459.7) ^ 1.5) * 734.7 / (Temperature + 675)
            Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
            DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
            OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"

            ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"

            '                           Calculate the Reynolds Number Based on the Current Free Stream
            '                           Velocity and new air density and viscosity.

            Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity
            '                           Move the bar calculator bar to correspond with the current selection.

            If Reynolds_Number_Calculation.Checked Then
                Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
            Else
                Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
            End If

            '                     Display the current values of the Reynolds Number and free stream
            Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
            Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
            MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
            MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
            MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0 and 9997 m.")
        End If
        Exit Sub
ErrorAltitude_ClickE:
        Select_Error()
        Stop
        Resume Next
    End Sub

    Private Sub Chord_Length_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Chord_Length_Bar.Scroll
        ' Index first holds the chord in inches and is then reused as the loop counter.
        Dim Index As Double


        On Error GoTo ErrorChord_Length_Bar_ChangeE

        '                           Change the chord to correspond with a scroll bar change.
        Index = eventArgs.NewValue / 100.0#
        Inches.Text = FormatNumber(Index, 2) & " inches"
        Airfoil_Chord.Text = FormatNumber(Index / 12.0#, 2) & " ft"
        Metre.Text = FormatNumber(0.3048 * Index / 12.0#, 3) & " m"
        For Index = 0 To Num_Airfoil - 1
            ' Chord is read back from the rounded label text, so it is quantized to 0.01 ft. For
            ' example, 25 inches shows "2.08 ft" and Chord becomes 2.08, not 2.0833. Val stops at
            ' the first non-numeric character, so " ft" is ignored.
            Chord(Index) = Val(Airfoil_Chord.Text)
        Next


        '                           Calculate the Reynolds Number Based on the Current Free Stream
        '                           Velocity, air density, viscosity and the modified chord.

        Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

        '                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
        '                           selection otherwise change it to the velocity.

        If Reynolds_Number_Calculation.Checked = True Then
            Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
        Else
            Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
        End If

        '                     Display the current values of the Reynolds Number and free stream

        Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
        Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
        MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
        MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
        MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
        Exit Sub
ErrorChord_Length_Bar_ChangeE:
        Select_Error()
        Stop
        Resume Next
    End Sub

    Private Sub Inches_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Inches.Click
        Dim Index As Integer
        Dim X As Double


        On Error GoTo ErrorInches_ClickE

        '                           Manual input for chord in inches

        X = InputBox("Chord (inches)")
        ' The range of 2 to 120 inches matches Chord_Length_Bar: Minimum 200 and reachable top
        ' 12000, in hundredths of an inch.
        If X >= 2 And X <= 120 Then
            Chord_Length_Bar.Value = Int(X * 100)
            Inches.Text = FormatNumber(X, 2) & " inches"
            Airfoil_Chord.Text = FormatNumber(X / 12.0#, 2) & " ft"
            Metre.Text = FormatNumber(0.3048 * X / 12.0#, 3) & " m"
            For Index = 0 To Num_Airfoil - 1
                Chord(Index) = Val(Airfoil_Chord.Text)
            Next

            '                           Calculate the Reynolds Number Based on the Current Free Stream
            '                           Velocity, air density, viscosity and the modified chord.

            Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

            '                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
            '                           selection otherwise change it to the velocity.

            If Reynolds_Number_Calculation.Checked = True Then
                Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
            Else
                Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
            End If

            '                     Display the current values of the Reynolds Number and free stream

            Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
            Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
            MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
            MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
            MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
        Else
            MsgBox("The allowable range is between" & vbCrLf & " 2 and 120 inches.")
        End If
        Exit Sub
ErrorInches_ClickE:
        Select_Error()
        Stop
        Resume Next
    End Sub

    Private Sub Airfoil_Chord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Chord.Click
        Dim Index As Integer
        Dim X As Double


        On Error GoTo ErrorAirfoil_Chord_ClickE

        '                           Manual input for chord in ft

        X = InputBox("Chord (feet)")
        ' 1/6 ft is 2 inches, the bar minimum.
        If X >= 1.0# / 6.0# And X <= 10 Then
            Chord_Length_Bar.Value = Int(X * 12.0# * 100.0#)
            Inches.Text = FormatNumber(X * 12.0#, 2) & " inches"
            Metre.Text = FormatNumber(0.3048 * X, 3) & " m"
            Airfoil_Chord.Text = FormatNumber(X, 2) & " ft"
            For Index = 0 To Num_Airfoil - 1
                Chord(Index) = Val(Airfoil_Chord.Text)
            Next

            '                           Calculate the Reynolds Number Based on the Current Free Stream
            '                           Velocity, air density, viscosity and the modified chord.

            Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

            '                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
            '                           selection otherwise change it to the velocity.

            If Reynolds_Number_Calculation.Checked = True Then
                Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
            Else
                Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
            End If

            '                     Display the current values of the Reynolds Number and free stream

            Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
            Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
            MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
            MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
            MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.167 and 10 feet.")
        End If
        Number_Bar.Refresh()
        Exit Sub
ErrorAirfoil_Chord_ClickE:
        Select_Error()
        Stop
        Resume Next
    End Sub

    Private Sub Metre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Metre.Click
        Dim Index As Integer
        Dim X As Double


        On Error GoTo ErrorMetre_ClickE

        '                           Manual input for chord in m

        X = InputBox("Chord (m)")
        ' 0.051 m is about 2.008 inches and 3.048 m is exactly 10 ft, so the bar value stays
        ' between 200 and 12000.
        If X >= 0.051 And X <= 3.048 Then
            Chord_Length_Bar.Value = Int(X * 12.0# * 100.0# / 0.3048)
            Inches.Text = FormatNumber(X * 12.0# / 0.3048, 2) & " inches"
            Metre.Text = FormatNumber(X, 3) & " m"
            Airfoil_Chord.Text = FormatNumber(X / 0.3048, 2) & " ft"
            For Index = 0 To Num_Airfoil - 1
                Chord(Index) = Val(Airfoil_Chord.Text)
            Next

            '                           Calculate the Reynolds Number Based on the Current Free Stream
            '                           Velocity, air density, viscosity and the modified chord.

            Reynolds(0, 0) = Free_Stream(0, 0) * Rho * Chord(0) / Viscosity

            '                           Change the scroll bar to the Reynolds Number if Reynolds Number is the current
            '                           selection otherwise change it to the velocity.

            If Reynolds_Number_Calculation.Checked = True Then
                Number_Bar.Value = Int(Reynolds(0, 0) / 2000.0#)
            Else
                Number_Bar.Value = Int(Free_Stream(0, 0) * 20)
            End If

            '                     Display the current values of the Reynolds Number and free stream

            Reynold.Text = FormatNumber(Reynolds(0, 0), 0)
            Free_Stream_Velocity.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
            MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
            MPS.Text = FormatNumber(Free_Stream(0, 0) * 0.3048, 1) & " m/sec"
            MachNumber.Text = FormatNumber(Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5), 3)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.051 and 3.048 m.")
        End If
        Number_Bar.Refresh()
        Exit Sub
ErrorMetre_ClickE:
        Select_Error()
        Stop
        Resume Next
    End Sub
	
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		
		Dim Alpha, Index As Integer
		Dim Message As String
		
		On Error GoTo ErrorUpdateCalcsE
		
		'                           Set the recalculation flag and update the free stream and airfoil data if
		'                           the OK button is pressed.
		
		Recalculation_Flag = True
		' Below 200,000 the user is warned. Answering No runs Cancel, which restores the saved
		' state and closes the form, and the Exit Sub keeps the rescaling below from running on
		' the restored data.
		If Reynolds(0, 0) < 200000 Then
			Message = "AeroFoil is based on calculations developed by Richard Eppler" & vbCrLf & "in NASA Technical Report NASA-TM-80210 which states that the" & vbCrLf & "results should be valid with a Reynolds Number as low as 20,000." & vbCrLf & "You have a Reynolds Number sufficiently low that is should be " & vbCrLf & "considered suspect until verified by some alternate means." & vbCrLf & vbCrLf & "Do you really want to continue?"
			If MsgBox(Message, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
				Cancel.PerformClick()
				Exit Sub
			End If
		End If

        ' Mach is stored only here on OK; Cancel puts back Mach_Save.
        Mach = Free_Stream(0, 0) / ((2403.0835 * (Temperature + 459.688)) ^ 0.5)
		
		'                           Set the chord, Reynolds Number and free stream velocity to the current values
		
		For Index = 0 To Num_Airfoil - 1
			' Every airfoil takes the single edited chord, and every angle of attack takes the
			' single edited Reynolds number and velocity.
			Chord(Index) = Chord(0)
			For Alpha = 0 To Num_Alpha
				Reynolds(Alpha, Index) = Reynolds(0, 0)
				Free_Stream(Alpha, Index) = Free_Stream(0, 0)
			Next Alpha
		Next Index

		'                           Scale the airfoil data
		
		For Index = 0 To Num_Airfoil - 1
			For Alpha = 1 To Foil_Data_Count(Index)
				' This is the inverse of Load's normalization, using the new chord. For example,
				' 0.25 with a 2 ft chord becomes (0.25 - 0.5) * 2 = -0.5 ft.
				Air_Foil_Data_X(Alpha, Index) = (Air_Foil_Data_X(Alpha, Index) - 0.5) * Chord(Index)
				Air_Foil_Data_Y(Alpha, Index) = Air_Foil_Data_Y(Alpha, Index) * Chord(Index)
			Next Alpha
		Next Index
		Me.Close()
		Exit Sub
ErrorUpdateCalcsE: 
		Select_Error()
		Stop
		Resume Next
	End Sub
	
	
	''' <summary>
	''' Also reached from OK's low-Reynolds prompt through PerformClick.
	''' </summary>
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		
		Dim Alpha, Index As Integer
		
		On Error GoTo ErrorCancel_ClickE
		
		'                           Set the recalculation flag and reset the free stream and airfoil data if
		'                           the cancel button is pressed.
		
		Recalculation_Flag = False
		BlankDisplay()
		MSL = MSL_Save : Rho = Rho_Save : Viscosity = Viscosity_Save
		Mach = Mach_Save
		For Index = 0 To Num_Airfoil - 1
			Chord(Index) = Chord_Save(Index)
			For Alpha = 0 To Num_Alpha
				Reynolds(Alpha, Index) = Reynolds_Save(Alpha, Index)
				Free_Stream(Alpha, Index) = Free_Stream_Save(Alpha, Index)
			Next Alpha
		Next Index

		'                           Reset the airfoil arrays since the conversion to free stream coordinates
		'                           resulted in a loss of data.
		
		For Index = 0 To Num_Airfoil - 1
			For Alpha = 1 To Foil_Data_Count(Index)
				Air_Foil_Data_X(Alpha, Index) = Air_Foil_Data_X_Save(Alpha, Index)
				Air_Foil_Data_Y(Alpha, Index) = Air_Foil_Data_Y_Save(Alpha, Index)
			Next Alpha
		Next Index
		Me.Close()
		Exit Sub
ErrorCancel_ClickE: 
		Select_Error()
		Stop
		Resume Next
	End Sub
End Class
