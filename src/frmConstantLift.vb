' Lets the user set one shared flight condition (minimum and maximum free-stream speed, altitude
' and chord length) and shows the derived density, temperature, viscosity, Reynolds and Mach
' numbers in feet-based and SI units. Load first snapshots the shared globals into this form's
' fields, then rescales every airfoil's coordinates to unit chord. Each scroll bar and clickable
' label writes a global directly, keeps the minimum speed at least 10 ft/sec below the maximum,
' and calls CalculateReynoldsAndMach to refresh the readouts. UpdateCalcs then spreads airfoil 0's
' settings to the other airfoils and scales the coordinates back by the new chord, while Cancel
' restores the snapshot; both close the form.
Option Strict Off
Option Explicit On
Friend Class frmConstantLift
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Copy of the airfoil X coordinates, indexed (point, airfoil), taken in Load for points 1 to
	''' Foil_Data_Count so that Cancel can undo the unit-chord rescaling.
	''' </summary>
	Dim Air_Foil_Data_X_Save(250, 2) As Double
	Dim Air_Foil_Data_Y_Save(250, 2) As Double
	Dim MSL_Save As Double
	Dim Mach_Save As Double
	''' <summary>
	''' One saved chord per airfoil, indexes 0 to 2, which is room for up to three airfoils.
	''' </summary>
	Dim Chord_Save(2) As Double
	''' <summary>
	''' Saved Reynolds values indexed (position, airfoil), sized for positions 0 to 30, which is
	''' where Load copies indexes 0 to Num_Alpha.
	''' </summary>
	Dim Reynolds_Save(30, 2) As Double
	Dim Free_Stream_Save(30, 2) As Double
	''' <summary>
	''' Value of the shared Recalculation_Flag when the form opened; Cancel checks it before
	''' clearing the flag.
	''' </summary>
	Dim InitialRecalculation_Flag As Boolean

	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		' Copies the clipboard image into the main form's picture box, then opens the help page
		' from the Help subfolder; the last ShellExecute argument 1 shows the window normally.
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		ShellExecute(0, vbNullString, "HelpConstantLift.htm", vbNullString, Current_Directory & "Help\", 1)
	End Sub
	
	Private Sub frmConstantLift_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		On Error GoTo Handle_Error
		
		' Captured before anything in this form sets the shared flag, so Cancel can tell whether
		' it was already set.
		InitialRecalculation_Flag = Recalculation_Flag
		
		' Places this form 20 pixels below and right of the main form.
		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20
		
		Dim Airfoil, Position As Integer
		Dim Total_Position As Integer
		Dim Temperature As Double
		
		MSL_Save = MSL
		
		' Saves every position from 0 to Num_Alpha inclusive, since both ends are edited here and
		' Cancel restores the whole range.
		For Airfoil = 0 To Num_Airfoil - 1
			Chord_Save(Airfoil) = Chord(Airfoil)
			For Position = 0 To Num_Alpha
				Reynolds_Save(Position, Airfoil) = Reynolds(Position, Airfoil)
				Free_Stream_Save(Position, Airfoil) = Free_Stream(Position, Airfoil)
			Next 
		Next 
		
		'Save the original Aerofoil data in case the user cancels
		For Airfoil = 0 To Num_Airfoil - 1
			' Coordinate points are 1-based, unlike the 0-based speed positions above.
			For Total_Position = 1 To Foil_Data_Count(Airfoil)
				Air_Foil_Data_X_Save(Total_Position, Airfoil) = Air_Foil_Data_X(Total_Position, Airfoil)
				Air_Foil_Data_Y_Save(Total_Position, Airfoil) = Air_Foil_Data_Y(Total_Position, Airfoil)
			Next 
		Next 
		
		'Normalize the data for a chord length of 1
		For Airfoil = 0 To Num_Airfoil - 1
			For Total_Position = 1 To Foil_Data_Count(Airfoil)
				' Dividing by chord and adding 0.5 maps X = -Chord/2 to 0 and +Chord/2 to 1; with
				' a 2 ft chord, X = -1 becomes 0. UpdateCalcs undoes this with (X - 0.5) * Chord,
				' so this step must run exactly once per opening.
				Air_Foil_Data_X(Total_Position, Airfoil) = 0.5 + Air_Foil_Data_X(Total_Position, Airfoil) / Chord(Airfoil)
				Air_Foil_Data_Y(Total_Position, Airfoil) = Air_Foil_Data_Y(Total_Position, Airfoil) / Chord(Airfoil)
			Next 
		Next 
		
		'Minimum Velocity
		MinVelocity_Bar.Value = CInt(Free_Stream(Num_Alpha, 0) * 50)
		' Free_Stream(Num_Alpha, 0) is the minimum speed and Free_Stream(0, 0) the maximum.
		' Velocity bars hold speed times 50, so 100 ft/sec is bar value 5000.
		Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
		' ft/sec times 3600/5280 gives miles per hour: 88 ft/sec shows as 60.0 miles/hour.
		Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
		
		'Added Metric support 02/2014
		Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
		
		'Maximum Velocity
		MaxVelocity_Bar.Value = CInt(Free_Stream(0, 0) * 50)
		' Same scaling as the minimum: the bar holds 50 times the maximum speed in ft/sec.
		Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		
		'Added Metric support 02/2014
		Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
		
		'Altitude
		Altitude.Text = FormatNumber(MSL, 0) & " ft"
		'Added Metric support 02/2014
		AltitudeSI.Text = FormatNumber(MSL * 0.3048, 0) & " m"
		
		'Airfoil Chord
		Airfoil_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
		' Feet times 12 gives inches; 0.3048 converts feet to metres for the label below.
		Inches.Text = FormatNumber(Chord(0) * 12, 2) & " inches"
		'Added Metric support 02/2014
		Metre.Text = FormatNumber(0.3048 * Chord(0), 3) & " m"
		
		'Density
		' FAA FORMULA   "Rho ="
		' HALLIDAY AND RESNICK  "Rho_slugs"
		Rho = (1 - 0.000006875347 * MSL) ^ 4.2561 * 0.00237689
		
		' Rho is the shared global that CalculateReynoldsAndMach reads. At MSL 0 the expression
		' reduces to 0.00237689 slugs/ft^3, and 515.3788184 converts slugs/ft^3 to kg/m^3.
		Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
		DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
		
		'Temperature
		Temperature = 59 - 0.00356616 * MSL
		' Temperature falls linearly from 59 F at sea level: at 10000 ft it is 59 - 35.66 = 23.3
		' F.
		OAT.Text = FormatNumber(Temperature, 1) & " F"
		' Fahrenheit to Celsius: 23.3 F shows as -4.8 C.
		OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"
		
		'Viscosity
		Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
		' Viscosity is not recomputed on load, so the value already in the global is shown until
		' altitude is changed here. 47.88026 converts lb-sec/ft^2 to Pa-sec.
		ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"
		
		' The altitude bar counts whole feet. The chord bar counts hundredths of an inch, so a 1
		' ft chord is 1200. A value outside a bar's range raises an error, and Handle_Error then
		' ends Load before the Reynolds and Mach labels are filled.
		Altitude_Bar.Value = CInt(MSL)
		Chord_Length_Bar.Value = CInt(Chord(0) * 1200)
		
		' Must run after Rho is set, because it reads the global density.
		CalculateReynoldsAndMach()
		Exit Sub
		
' Errors end the handler without any message.
Handle_Error: 
		
	End Sub
	
	''' <summary>
	''' Uses only airfoil 0's speeds and chord. Reynolds = V * Rho * Chord / Viscosity; at V = 100
	''' ft/sec, Rho = 0.0023769, chord 1 ft and Viscosity 3.748e-7, that is about 634,000. Mach
	''' divides V by the speed of sound sqrt(2403.0835 * T), with T the altitude temperature in
	''' Rankine (F + 459.688). At sea level T = 518.688 R, so sound speed is about 1116.4 ft/sec and
	''' 111.6 ft/sec is Mach 0.100. Has no error handler, so errors go to the caller's handler.
	''' </summary>
	Private Sub CalculateReynoldsAndMach()
		'Reynolds' Number
		ReynoldsLow.Text = "Reynolds Number:  " & FormatNumber(Free_Stream(Num_Alpha, 0) * Rho * Chord(0) / Viscosity, 0)
		'Mach Number
		MachNumberLow.Text = "Mach Number: " & FormatNumber(Free_Stream(Num_Alpha, 0) / ((2403.0835 * ((59 - 0.00356616 * MSL) + 459.688)) ^ 0.5), 3)
		
		'Reynolds' Number
		ReynoldsHigh.Text = "Reynolds Number:  " & FormatNumber(Free_Stream(0, 0) * Rho * Chord(0) / Viscosity, 0)
		'Mach Number
		MachNumberHigh.Text = "Mach Number: " & FormatNumber(Free_Stream(0, 0) / ((2403.0835 * ((59 - 0.00356616 * MSL) + 459.688)) ^ 0.5), 3)
	End Sub
	Private Sub MinVelocity_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MinVelocity_Bar.Scroll
		
		On Error GoTo Handle_Error
		' Caps the bar at 11000, which is 220 ft/sec, the same upper limit as typed entry.
		If eventArgs.NewValue > 11000 Then eventArgs.NewValue = 11000
		Free_Stream(Num_Alpha, 0) = eventArgs.NewValue / 50
		Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
		
		'Added Metric support 02/2014
		Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
		
		Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
		
		' Keeps the maximum at least 10 ft/sec above the minimum by raising it. Dragging the
		' minimum to 215 with the maximum at 200 sets the maximum to 225 and its bar to 11250. The
		' bar is set before Free_Stream(0, 0), so an out-of-range bar value exits before the speed
		' changes.
		If Free_Stream(Num_Alpha, 0) > Free_Stream(0, 0) - 10 Then
			'Add 10 ft/sec to Minimum V
			MaxVelocity_Bar.Value = CInt((Free_Stream(Num_Alpha, 0) + 10) * 50)
			Free_Stream(0, 0) = Free_Stream(Num_Alpha, 0) + 10
			Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			
			'Added Metric support 02/2014
			Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
			
			Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		End If
		CalculateReynoldsAndMach()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	''' <summary>
	''' CDbl raises on empty or non-numeric input, such as when the box is cancelled, and
	''' Handle_Error then exits silently with nothing changed.
	''' </summary>
	Private Sub Minimum_V_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Minimum_V.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Minimum Velocity (ft/sec)"))
		' The 5 to 220 ft/sec range matches the minimum bar's 250 to 11000 scaling.
		If (temp >= 5 And temp <= 220) Then
			MinVelocity_Bar.Value = CInt(temp * 50)
			Free_Stream(Num_Alpha, 0) = temp
			Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
			
			'Added Metric support 02/2014
			Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
			
			Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
			
			'Reset the Maximum Velocity if necessary
			If Free_Stream(Num_Alpha, 0) > Free_Stream(0, 0) - 10 Then
				MaxVelocity_Bar.Value = CInt((Free_Stream(Num_Alpha, 0) + 10) * 50)
				Free_Stream(0, 0) = Free_Stream(Num_Alpha, 0) + 10
				Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
				
				'Added Metric support 02/2014
				Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
				
				Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "5 ft/sec and 220 ft/sec.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	''' <summary>
	''' Takes metric input but stores ft/sec. The limits 1.524 and 67.056 m/sec are 5 and 220 ft/sec
	''' times 0.3048.
	''' </summary>
	Private Sub Minimum_V_MPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minimum_V_MPS.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Minimum Velocity (m/sec)"))
		If (temp >= 1.524 And temp <= 67.056) Then
			' m/sec divided by 0.3048 gives ft/sec, then times 50 for the bar: 30 m/sec gives 98.4
			' ft/sec and bar 4921.
			MinVelocity_Bar.Value = CInt(temp * 50 / 0.3048)
			Free_Stream(Num_Alpha, 0) = temp / 0.3048
			Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
			Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
			Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
			
			'Reset the Maximum Velocity if necessary
			If Free_Stream(Num_Alpha, 0) > Free_Stream(0, 0) - 10 Then
				MaxVelocity_Bar.Value = CInt((Free_Stream(Num_Alpha, 0) + 10) * 50)
				Free_Stream(0, 0) = Free_Stream(Num_Alpha, 0) + 10
				Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
				Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
				Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "1.524 m/sec and 67 m/sec.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	''' <summary>
	''' 3.4 to 150 mph is about 4.99 to 220 ft/sec after the 5280/3600 conversion.
	''' </summary>
	Private Sub Minimum_MPH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Minimum_MPH.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Minimum Velocity (miles per hour)"))
		If (temp >= 3.4 And temp <= 150) Then
			' At 3.4 mph the bar value works out to 249, so Math.Max lifts it to the bar's minimum
			' instead of raising an error.
			MinVelocity_Bar.Value = Math.Max(MinVelocity_Bar.Minimum, CInt(temp * 50 * 5280 / 3600))
			' Shows the typed mph as entered, not converted back from ft/sec.
			Minimum_MPH.Text = FormatNumber(temp, 1) & " miles/hour"
			
			Free_Stream(Num_Alpha, 0) = temp * 5280 / 3600
			Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
			Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
			
			'Reset the Maximum Velocity if necessary
			If Free_Stream(Num_Alpha, 0) > Free_Stream(0, 0) - 10 Then
				MaxVelocity_Bar.Value = CInt((Free_Stream(Num_Alpha, 0) + 10) * 50)
				Free_Stream(0, 0) = Free_Stream(Num_Alpha, 0) + 10
				Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
				Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
				Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "3.4 miles per hour and 150 miles per hour.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub MaxVelocity_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MaxVelocity_Bar.Scroll
		
		On Error GoTo Handle_Error
		
		' Floors the bar at 2500, which is 50 ft/sec, the same lower limit as typed entry.
		If eventArgs.NewValue < 2500 Then eventArgs.NewValue = 2500
		Free_Stream(0, 0) = eventArgs.NewValue / 50
		
		Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
		Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
		Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
		
		' The mirror of the minimum-speed rule: the minimum is lowered so it stays 10 ft/sec
		' below. A maximum of 50 with a minimum of 45 sets the minimum to 40 and its bar to 2000.
		If Free_Stream(0, 0) < Free_Stream(Num_Alpha, 0) + 10 Then
			MinVelocity_Bar.Value = CInt((Free_Stream(0, 0) - 10) * 50)
			Free_Stream(Num_Alpha, 0) = Free_Stream(0, 0) - 10
			Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
			Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
			Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
		End If
		
		CalculateReynoldsAndMach()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Maximum_V_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Maximum_V.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Maximum Velocity (ft/sec)"))
		' The maximum's range is 50 to 500 ft/sec, which is bar values 2500 to 25000.
		If (temp >= 50 And temp <= 500) Then
			MaxVelocity_Bar.Value = CInt(temp * 50)
			Free_Stream(0, 0) = temp
			Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
			Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			
			'Reset the Minimum Velocity
			If Free_Stream(0, 0) < Free_Stream(Num_Alpha, 0) + 10 Then
				MinVelocity_Bar.Value = CInt((Free_Stream(0, 0) - 10) * 50)
				Free_Stream(Num_Alpha, 0) = Free_Stream(0, 0) - 10
				Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
				Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
				Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "50 ft/sec and 500 ft/sec.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Maximum_V_MPS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Maximum_V_MPS.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Maximum Velocity (m/sec)"))
		' 15.24 and 152.4 m/sec are 50 and 500 ft/sec times 0.3048.
		If (temp >= 15.24 And temp <= 152.4) Then
			MaxVelocity_Bar.Value = CInt(temp / 0.3048 * 50)
			Free_Stream(0, 0) = temp / 0.3048
			Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
			Maximum_MPH.Text = FormatNumber(Free_Stream(0, 0) * 3600 / 5280, 1) & " miles/hour"
			
			'Reset the Minimum Velocity
			If Free_Stream(0, 0) < Free_Stream(Num_Alpha, 0) + 10 Then
				MinVelocity_Bar.Value = CInt((Free_Stream(0, 0) - 10) * 50)
				Free_Stream(Num_Alpha, 0) = Free_Stream(0, 0) - 10
				Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
				Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
				Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "15.24 m/sec and 152.5 m/sec.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	
	Private Sub Maximum_MPH_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Maximum_MPH.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Maximum Velocity (miles per hour)"))
		' 34.1 and 340.9 mph are about 50 and 500 ft/sec.
		If (temp >= 34.1 And temp <= 340.9) Then
			MaxVelocity_Bar.Value = CInt(temp * 50 * 5280 / 3600)
			Maximum_MPH.Text = FormatNumber(temp, 1) & " miles/hour"
			Free_Stream(0, 0) = temp * 5280 / 3600
			Maximum_V.Text = FormatNumber(Free_Stream(0, 0), 1) & " ft/sec"
			Maximum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(0, 0), 1) & " m/sec"
			
			'Reset the Minimum Velocity
			If Free_Stream(0, 0) < Free_Stream(Num_Alpha, 0) + 10 Then
				MinVelocity_Bar.Value = CInt((Free_Stream(0, 0) - 10) * 50)
				Free_Stream(Num_Alpha, 0) = Free_Stream(0, 0) - 10
				Minimum_V.Text = FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec"
				Minimum_V_MPS.Text = FormatNumber(0.3048 * Free_Stream(Num_Alpha, 0), 1) & " m/sec"
				Minimum_MPH.Text = FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " miles/hour"
			End If
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "34.1 miles per hour and 340.9 miles per hour.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Altitude_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Altitude_Bar.Scroll
		
		On Error GoTo Handle_Error
		' The altitude bar counts whole feet, so its value is stored as MSL directly.
		MSL = eventArgs.NewValue
		Altitude.Text = FormatNumber(eventArgs.NewValue, 0) & " ft"
		
		'Added Metric support 02/2014
		AltitudeSI.Text = FormatNumber(MSL * 0.3048, 0) & " m"
		
		'Density
		' FAA FORMULA   "Rho ="
		' HALLIDAY AND RESNICK  "Rho_slugs"
		Rho = (1 - 0.000006875347 * eventArgs.NewValue) ^ 4.2561 * 0.00237689
		
		Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
		
		Dim Temperature As Double
		
		'Temperature
		Temperature = 59 - 0.00356616 * eventArgs.NewValue
		OAT.Text = FormatNumber(Temperature, 1) & " F"
		
		'Viscosity
		Viscosity = 3.1700000000000004E-11 * (Temperature + 459.7) ^ 1.5 * 734.7 / (Temperature + 675)
		' Viscosity is rebuilt from the absolute temperature (T + 459.7) raised to 1.5 over (T +
		' 675); at 59 F this gives about 3.748e-7 lb-sec/ft^2.
		Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
		
		'Calculate SI Units
		DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
		OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"
		ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"
		
		' Mach depends on MSL and Reynolds on Rho and Viscosity, which were all updated above.
		CalculateReynoldsAndMach()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	
	Private Sub Altitude_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Altitude.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Altitude (feet)"))
		' 0 to 32000 ft; MSL is assigned before the bar, so an error from the bar leaves MSL
		' changed but the labels and density as they were.
		If (temp >= 0 And temp <= 32000) Then
			MSL = temp
			Altitude_Bar.Value = CInt(temp)
			Altitude.Text = FormatNumber(temp, 0) & " ft"
			
			'Added Metric support 02/2014
			AltitudeSI.Text = FormatNumber(temp * 0.3048, 0) & " m"
			
			'Density
			' FAA FORMULA   "Rho ="
			' HALLIDAY AND RESNICK  "Rho_slugs"
			Rho = (1 - 0.000006875347 * temp) ^ 4.2561 * 0.00237689
			
			Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
			
			Dim Temperature As Double
			
			'Temperature
			Temperature = 59 - 0.00356616 * temp
			OAT.Text = FormatNumber(Temperature, 1) & " F"
			
			'Viscosity
			Viscosity = 3.1700000000000004E-11 * (Temperature + 459.7) ^ 1.5 * 734.7 / (Temperature + 675)
			Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
			
			'Calculate SI Units
			DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
			OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"
			ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"
			
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 feet and 32000 feet.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub AltitudeSI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AltitudeSI.Click
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Altitude (m)"))
		' Converts metres to feet before anything is stored, because MSL and every formula are in
		' feet.
		If (temp >= 0 And temp <= 9997) Then
			'Convert Altitude from meters to feet and save
			MSL = temp / 0.3048
			' CInt rounds the feet value: 3000 m is 9842.52 ft and bar value 9843, while MSL keeps
			' the unrounded figure.
			Altitude_Bar.Value = CInt(MSL)
			Altitude.Text = FormatNumber(MSL, 0) & " ft"
			'Added Metric support 02/2014
			AltitudeSI.Text = FormatNumber(temp, 0) & " m"
			
			'Density
			' FAA FORMULA   "Rho ="
			' HALLIDAY AND RESNICK  "Rho_slugs"
			Rho = (1 - 0.000006875347 * MSL) ^ 4.2561 * 0.00237689
			
			Density.Text = FormatNumber(Rho, 7) & " slugs/ft^3"
			
			Dim Temperature As Double
			
			'Temperature
			Temperature = 59 - 0.00356616 * MSL
			OAT.Text = FormatNumber(Temperature, 1) & " F"
			
			'Viscosity
			Viscosity = 3.1700000000000004E-11 * (Temperature + 459.7) ^ 1.5 * 734.7 / (Temperature + 675)
			Visc.Text = FormatNumber(Viscosity, 9) & " lb-sec/ft^2"
			
			DensitySI.Text = FormatNumber(Rho * 515.3788184, 7) & " kg/m^3"
			OATSI.Text = FormatNumber((Temperature - 32) * 5 / 9, 1) & " C"
			ViscSI.Text = FormatNumber(Viscosity * 47.88026, 9) & " Pa-sec"
			
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 and 9997 m.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Chord_Length_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Chord_Length_Bar.Scroll
		
		Dim Inches_Local As Double
		On Error GoTo Handle_Error
		' The bar counts hundredths of an inch: 1200 is 12.00 inches, 1.00 ft and 0.305 m.
		Inches_Local = eventArgs.NewValue / 100
		Inches.Text = FormatNumber(Inches_Local, 2) & " inches"
		' Only airfoil 0's chord is edited here; UpdateCalcs copies it to the other airfoils.
		Chord(0) = eventArgs.NewValue / 100 / 12
		Airfoil_Chord.Text = FormatNumber(Inches_Local / 12, 2) & " ft"
		'Added Metric support 02/2014
		Metre.Text = FormatNumber(0.3048 * Inches_Local / 12, 3) & " m"
		
		CalculateReynoldsAndMach()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Inches_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Inches.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Chord (inches)"))
		' 2 to 120 inches is bar values 200 to 12000.
		If (temp >= 2 And temp <= 120) Then
			Chord_Length_Bar.Value = CInt(temp * 100)
			Inches.Text = FormatNumber(temp, 2) & " inches"
			Chord(0) = temp / 12
			Airfoil_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
			
			'Added Metric support 02/2014
			Metre.Text = FormatNumber(0.3048 * Chord(0), 3) & " m"
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & " 2 inches and 120 inches.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Airfoil_Chord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Chord.Click
		
		' Chord Length
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Chord (feet)"))
		' 2/12 ft up to 10 ft is the same 2 to 120 inch range used for inch entry.
		If (temp >= (2 / 12) And temp <= 10) Then
			Chord_Length_Bar.Value = CInt(temp * 12 * 100)
			Chord(0) = temp
			Inches.Text = FormatNumber(temp * 12, 2) & " inches"
			Airfoil_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
			'Added Metric support 02/2014
			Metre.Text = FormatNumber(0.3048 * Chord(0), 3) & " m"
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0.167 feet and 10 feet.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Metre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Metre.Click
		
		Dim temp As Double
		On Error GoTo Handle_Error
		temp = CDbl(InputBox("Chord (m)"))
		' 0.051 m is about 2 inches and 3.048 m is exactly 10 ft.
		If (temp >= 0.051 And temp <= 3.048) Then
			' Metres to feet (divide by 0.3048), then times 12 inches and 100 for the bar: 0.3048
			' m gives 1200.
			Chord_Length_Bar.Value = CInt(temp * 12 * 100 / 0.3048)
			Metre.Text = FormatNumber(temp, 3) & " m"
			
			'Convert Chord length from metres to feet and save
			Chord(0) = temp / 0.3048
			Airfoil_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
			Inches.Text = FormatNumber(Chord(0) * 12, 2) & " inches"
			CalculateReynoldsAndMach()
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0.051 and 3.048 m.")
		End If
		Exit Sub
		
Handle_Error: 
		
	End Sub
	''' <summary>
	''' Applies the edits: sets the shared flag, copies airfoil 0's settings to the other airfoils,
	''' and restores coordinates to physical size.
	''' </summary>
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		
		Dim Total_Position, Airfoil As Integer
		
		On Error GoTo Handle_Error
		
		Recalculation_Flag = True

		' Starts at 1 because airfoil 0 is the one edited; only the two end positions, 0 and
		' Num_Alpha, are copied, and intermediate speeds are left as they are.
		For Airfoil = 1 To Num_Airfoil - 1
			Free_Stream(Num_Alpha, Airfoil) = Free_Stream(Num_Alpha, 0)
			Free_Stream(0, Airfoil) = Free_Stream(0, 0)
			Chord(Airfoil) = Chord(0)
		Next 
		
		'Convert Airfoil Data from Normalized to Original Chord Size
		For Airfoil = 0 To Num_Airfoil - 1
			For Total_Position = 1 To Foil_Data_Count(Airfoil)
				' Reverses Load's normalisation using the possibly new chord, so the shape is
				' rescaled: unit X 0.75 with a 2 ft chord becomes 0.5 ft.
				Air_Foil_Data_X(Total_Position, Airfoil) = (Air_Foil_Data_X(Total_Position, Airfoil) - 0.5) * Chord(Airfoil)
				Air_Foil_Data_Y(Total_Position, Airfoil) = Air_Foil_Data_Y(Total_Position, Airfoil) * Chord(Airfoil)
			Next 
		Next 
		
		Me.Close()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		
		Dim Total_Position, Airfoil, Position As Integer
		On Error GoTo Handle_Error
		' If the flag was already set on opening, UpdateCalcs runs first, which rescales
		' coordinates and closes the form. The flag is cleared next, and the restore loops then
		' overwrite the values UpdateCalcs changed.
		If InitialRecalculation_Flag = True Then UpdateCalcs_Click(UpdateCalcs, New System.EventArgs())
		Recalculation_Flag = False
		BlankDisplay()
		'Restore original Main Screen values
		MSL = MSL_Save
		' Puts back the chord, Reynolds and Free_Stream values captured in Load for every airfoil
		' and position.
		For Airfoil = 0 To Num_Airfoil - 1
			Chord(Airfoil) = Chord_Save(Airfoil)
			For Position = 0 To Num_Alpha
				Reynolds(Position, Airfoil) = Reynolds_Save(Position, Airfoil)
				Free_Stream(Position, Airfoil) = Free_Stream_Save(Position, Airfoil)
			Next 
		Next 
		'Restore original Airfoil data
		For Airfoil = 0 To Num_Airfoil - 1
			' Restores the coordinates saved before normalisation, so no rescaling by chord is
			' needed.
			For Total_Position = 1 To Foil_Data_Count(Airfoil)
				Air_Foil_Data_X(Total_Position, Airfoil) = Air_Foil_Data_X_Save(Total_Position, Airfoil)
				Air_Foil_Data_Y(Total_Position, Airfoil) = Air_Foil_Data_Y_Save(Total_Position, Airfoil)
			Next 
		Next 
		Me.Close()
		Exit Sub
		
Handle_Error: 
		
	End Sub
	
End Class
