Option Strict Off
Option Explicit On

''' <summary>
''' State shared by every form. Per-airfoil arrays run 0 to 2 (Airfoil is the current one), point
''' arrays 1 to 250 (index 0 unused), profile arrays 1 to 2N-1, and angle of attack arrays 0 to
''' Num_Alpha (at most 30, frmAngleOfAttackAdjustment).
''' </summary>
Module Module1

	Public Const SW_SHOWNORMAL As Integer = 1

	' Program, licence and folders
	Public AeroFoilVersion, Current_Directory, Airfoil_Directory, Design_Directory, Results_Directory As String
	Public LicensedUser, LicenseType, LicenseNumber, LicenseMessage, RegistrationNumber As String
	Public PendingLicensedUser, PendingLicenseNumber, PendingLicenseType As String
	Public LicenseExpirationDate As Double
	Public RegisteredFlag, LimitedRegistrationFlag, StudentRegistrationFlag, FullRegistrationFlag As Boolean
	Public Expired_Flag, LicensePending As Boolean

	' Control flags
	Public ErrorFlag, Recalculation_Flag, Recalculate_All_Flag, Rescale_Flag, Print_Flag As Boolean
	Public Symmetric_Create_Option, Symmetric_Generation, ContinuousDisplay_Option, ContinuousSlope_Option As Boolean
	Public TrailingEdgeAdjust_Option, Modified_Airfoil_Flag, mnuSmoothSelected, mnuSymbolSelected As Boolean

	' Constants set by ResetEverything
	Public Pi, Degree As Double

	' Airfoils and their points
	Public Airfoil, Num_Airfoil, Num_Alpha, New_Num_Alpha, Add_New_Points As Integer
	Public Foil_Data_Count(2), Original_Foil_Data_Count(2) As Integer
	Public Header(2), Data_File(2), Design_Name(2) As String
	Public Chord(2), Washout(2), Chord_Extension(2) As Double
	Public Air_Foil_Data_X(251, 2), Air_Foil_Data_Y(251, 2) As Double
	Public Air_Foil_Profile_X(502, 2), Air_Foil_Profile_Y(502, 2), Air_Foil_Profile_Theta(502, 2) As Double
	Public Airfoil_Surface(502, 2), Theta(251, 2), Pan_Length(251, 2) As Double
	Public Control_X(251, 2), Control_Y(251, 2), Control_Length(251, 2) As Double
	Public Lower_Trailing_Edge_Angle(2), Upper_Trailing_Edge_Angle(2) As Double
	Public Add_New_X(502), Add_New_Y(502) As Double

	' Panel method
	Public An(252, 252), CN1(252, 252), CN2(252, 252), CT1(252, 252), CT2(252, 252) As Double
	Public Ga(252), RHS(252) As Double
	Public Spline_X(502), Spline_Y(502), Spline_Coef(502) As Double

	' Flow conditions and results (angle index 0 to Num_Alpha)
	Public A_O_A, Mach, Rho, MSL, Viscosity, Speed, Roughness As Double
	Public GrossWeight, MaxSpeed, WingSpan As Double
	Public Lower_LaminarTurbulent_Transition, Upper_LaminarTurbulent_Transition As Double
	Public Alpha(40, 2), Reynolds(40, 2), Free_Stream(40, 2), Angle(40) As Double
	Public Lift_Coef(40, 2), Drag_Coef(40, 2), Pitch_Mom_25(40, 2) As Double
	Public Pitch_Mom_0(2), Zero_Lift(2), Cm0_X(2), Cm0_Y(2) As Double
	Public Critical_Mach_Flag(40, 2) As Boolean
	Public Velocity(502, 40, 2), Press_Coef(502, 40, 2), Gamma(502, 40, 2), Boundary_Thickness(502, 40, 2) As Double
	Public Lower_Transition_Length(40, 2), Upper_Transition_Length(40, 2) As Double
	Public Lower_Separation_Length(40, 2), Upper_Separation_Length(40, 2) As Double
	Public Lower_LaminarTurbulent_Transition_Length(40), Upper_LaminarTurbulent_Transition_Length(40) As Double

	' Display
	Public Scale_Factor, Center_X, Center_Y As Double
	Public Center_Y_Boundary, Center_Y_PressureGamma, Center_Y_Velocity As Double
	Public Airfoil_Screen_Width, Parameter_Screen_Thin_Width, Parameter_Screen_Thick_Width As Integer
	Public Circle_Screen_Small, Circle_Screen_Medium, Circle_Screen_Large, Screen_Font_Size As Integer
	Public Velocity_Scale, Press_Scale, Press_Scale2, Vortex_Scale, Boundary_Scale As Double
	Public Press_Max, Press_Min, Gamma_Max, Gamma_Min As Double
	Public LeftSide, RightSide, Lower, Upper As Double
	Public VelPlot(502), PressPlot(502), GammaPlot(502), BL_Thickness(502) As Double

	' Generators: NACA, Oshkosh
	Public NACA_Type As Integer
	Public NACA_Thickness, NACA_MaxMean, NACA_MaxMeanPosition As Double
	Public NACA_Design_Cl(3), NACA_MeanLine(3) As Double
	Public NACA_Thickness_Table(27, 9) As Double
	Public Osh_Xc, Osh_Yc, Osh_Xt, Osh_Yt, Osh_Angle, Osh_D As Double

	' Control surface (frmFlap) and mean line modification (frmMeanLineMod)
	Public Flap_Creation_Flag(2) As Boolean
	Public Hinge_X(2), Hinge_Y(2), BreakPoint_X(2), Flap_Angle(2) As Double
	Public Flap_Type(2) As Integer
	' The un-flapped section a flapped one is rebuilt from (x/c, y/c; Original_Foil_Data_Count points)
	Public Original_Air_Foil_Data_X(251, 2), Original_Air_Foil_Data_Y(251, 2) As Double
	Public Mod_Creation_Flag(2), Six_Digit_Mod(2) As Boolean
	Public Original_Name_Mod(2) As String
	Public Design_Cl_Mod(3, 2), MeanLine_Mod(3, 2), MaxMean_Mod(3, 2), MaxMeanPosition_Mod(3, 2) As Double

	' Inverse design (frmCreate)
	Public Circle_Theta(502), X_Data(502), Y_Data(502), P(502), V(502), dTheta As Double
	Public End_V(2), End_Slope_Top(2), End_Slope_Bottom(2), Alpha_Zero(2) As Double
	Public Top_Pressure_Recovery(2), Top_Pressure_Recovery_Slope(2) As Double
	Public Bottom_Pressure_Recovery(2), Bottom_Pressure_Recovery_Slope(2) As Double
	Public Slope(20, 2) As Double
	Public Theta_Slope(20, 2) As Integer
	Public Save_End_V, Save_End_Slope_Top, Save_End_Slope_Bottom, Save_Alpha_Zero As Double
	Public Save_Top_Pressure_Recovery, Save_Top_Pressure_Recovery_Slope As Double
	Public Save_Bottom_Pressure_Recovery, Save_Bottom_Pressure_Recovery_Slope As Double
	Public Save_Slope(20) As Double
	Public Save_Theta_Slope(20) As Integer

End Module

Module Routines

	''' <summary>
	''' Clears the main picture. The clipboard is left alone, since a picture the user copied there
	''' is the backdrop for mouse input.
	''' </summary>
	Public Sub BlankDisplay()
		Try
			Form1.Big_Picture.Image = Nothing
			Form1.Big_Picture.Refresh()
		Catch
		End Try
	End Sub

	''' <summary>
	''' Opens lpFile, found in lpDirectory, with the desktop's opener. Returns 33 when it was handed
	''' on, 2 when the file is not there and 31 when nothing could open it, as ShellExecute does.
	''' </summary>
	Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
		Try
			Dim Target As String = lpFile
			If InStr(lpFile, ":") = 0 And Not System.IO.Path.IsPathRooted(lpFile) And lpDirectory <> "" Then
				Target = lpDirectory & lpFile
				If Not System.IO.File.Exists(Target) Then Return 2
			End If
			Dim Info As New ProcessStartInfo(Target)
			Info.UseShellExecute = True
			' Mono's shell start hands documents to no opener on Linux; there the desktop's opener is xdg-open,
			' which takes a file by its full path ("C:\..." alone reads as a URL scheme).
			If Environment.OSVersion.Platform = PlatformID.Unix Then Info = New ProcessStartInfo("xdg-open", """" & If(System.IO.File.Exists(Target), System.IO.Path.GetFullPath(Target), Target) & """") With {.UseShellExecute = False}
			If lpParameters <> "" Then Info.Arguments = lpParameters
			If lpOperation <> "" Then Info.Verb = lpOperation
			Process.Start(Info)
			Return 33
		Catch
			Return 31
		End Try
	End Function

	Public Sub PleaseWait()
		Cursor.Current = Cursors.WaitCursor
	End Sub

	Public Sub UnloadWait()
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Tells the user what went wrong with a typed value. Err is left as it is.
	''' </summary>
	Public Sub Select_Error()
		Select Case Err.Number
			Case 13
				MsgBox("Please enter a number.", MsgBoxStyle.Exclamation)
			Case 5, 380
				MsgBox("That value is outside the allowed range.", MsgBoxStyle.Exclamation)
			Case 6
				MsgBox("That value is too large.", MsgBoxStyle.Exclamation)
			Case Else
				MsgBox("Error number " & Str(Err.Number) & " has occured: " & Err.Description, MsgBoxStyle.Exclamation)
		End Select
	End Sub

	''' <summary>
	''' Reads the thickness table of the NACA 6 or 7 series NACA_Type into NACA_Thickness_Table:
	''' row 1 the thickness headings, rows 2 to 27 the station followed by the half-thicknesses.
	''' </summary>
	Public Sub Read_Data_File()
		Dim Series As String = CStr(Int(NACA_Type / 10))
		If NACA_Type = 747 Then Series = "747A" Else If NACA_Type Mod 10 = 1 Then Series = Series & "A"
		Dim File As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "NACA6", Series & ".txt")
		Array.Clear(NACA_Thickness_Table, 0, NACA_Thickness_Table.Length)
		Try
			Dim Row As Integer = 1
			For Each Line As String In System.IO.File.ReadAllLines(File)
				If Line.Trim() = "" Or Line.StartsWith("'") Or Row > 27 Then Continue For
				Dim Values() As String = Line.Split(New Char() {" "c, Chr(9)}, StringSplitOptions.RemoveEmptyEntries)
				For Col As Integer = 0 To Values.Length - 1
					NACA_Thickness_Table(Row, Col + IIf(Row = 1, 2, 1)) = Val(Values(Col))
				Next
				Row = Row + 1
			Next
		Catch
			MsgBox("The thickness table " & File & " could not be read.", MsgBoxStyle.Exclamation)
			ErrorFlag = True
		End Try
	End Sub

	''' <summary>
	''' Finds the profile point at arc length S along Airfoil_Surface (from the trailing edge on the
	''' lower side) and returns its X, Y and the interpolated velocity V from Vel.
	''' </summary>
	Public Sub TransitionGraphics(ByRef Foil As Integer, ByRef S As Double, ByRef X As Double, ByRef Y As Double, ByRef V As Double, ByRef Vel() As Double)
		Dim Last As Integer = 2 * Foil_Data_Count(Foil) - 1
		Dim J As Integer = 2
		Dim F As Double
		Do While J < Last And Airfoil_Surface(J, Foil) < S
			J = J + 1
		Loop
		If Airfoil_Surface(J, Foil) <> Airfoil_Surface(J - 1, Foil) Then
			F = (S - Airfoil_Surface(J - 1, Foil)) / (Airfoil_Surface(J, Foil) - Airfoil_Surface(J - 1, Foil))
		End If
		If F < 0 Then F = 0
		If F > 1 Then F = 1
		X = Air_Foil_Profile_X(J - 1, Foil) + F * (Air_Foil_Profile_X(J, Foil) - Air_Foil_Profile_X(J - 1, Foil))
		Y = Air_Foil_Profile_Y(J - 1, Foil) + F * (Air_Foil_Profile_Y(J, Foil) - Air_Foil_Profile_Y(J - 1, Foil))
		V = Vel(J - 1) + F * (Vel(J) - Vel(J - 1))
	End Sub

End Module
