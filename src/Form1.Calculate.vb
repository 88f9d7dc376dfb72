Option Strict Off
Option Explicit On

Imports System.Math
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	
	Private Sub Calculate()
	
		'calls all routines for calculating lift flow field for all airfoils

        On Error GoTo ErrorHandler
		
		Dim I As Integer
		Dim J As Integer
		Dim Message As String
		
		If mnuInviscid.Checked Then 
			Message = "Inviscid"
		Else
			Message = "Viscous"
		End If
		
		'blank display
		Call BlankDisplay()
		
		With ProgressBarControl.ProgressBar
			.Value = 0
		End With 
		ProgressBarControl.Visible = True
		Call UpdateProgress(Message, 1, Num_Alpha + 1)
		
		' Otherwise only the current airfoil is cleared and solved. The zeroed entries stay zero
		' if Calculate_Airfoil exits early, so old values are never shown.
		If Recalculate_All_Flag Then
			Call Initialize()
			For J = 0 To Num_Airfoil - 1
				Call Calculate_Airfoil(J)
				' UpdateProgress counts per alpha, so the bar restarts for each airfoil.
				ProgressBarControl.ProgressBar.Value = 0
			Next J
			Recalculate_All_Flag = False
		Else
			For I = 0 To Num_Alpha
				Lift_Coef(I, Airfoil) = 0
				Drag_Coef(I, Airfoil) = 0
				Upper_Separation_Length(I, Airfoil) = 0
				Lower_Separation_Length(I, Airfoil) = 0
				Upper_Transition_Length(I, Airfoil) = 0
				Lower_Transition_Length(I, Airfoil) = 0
				For J = 1 To 501
					Press_Coef(J, I, Airfoil) = 0
					Velocity(J, I, Airfoil) = 0
				Next J
			Next I
			
			J = Airfoil
			Call Calculate_Airfoil(J)
			
		End If
		
		'Plot normalized pressure distribution for current airfoil.
		ProgressBarControl.Visible = False
		Big_Picture.Refresh()
		Max_Display()
		
		' Boundary-layer data exists only in the viscous solution, so the graph switches to
		' velocity.
		If mnuGraphBoundary.Checked And (Not mnuViscous.Checked) Then Call mnuGraphVelocity_Click(mnuGraphVelocity, New System.EventArgs())
		
		Call Display()
		
		' Left set when an error occurs, because the handler skips this line.
		Recalculation_Flag = False
		
		Exit Sub
ErrorHandler: 
		Call SaveAllParametersOnError("Calculate")
	End Sub
	
	Private Sub Calculate_Smooth()
	
		'calls all routines for calculating lift flow field for current airfoil

        On Error GoTo ErrorHandler
		
		Dim I As Integer
		Dim J As Integer
		Dim Error_Num As Integer
		
		'Define panels on airfoil surface.  Accounts for adverse pressure gradient and separation
		Call Panel_Setup(Airfoil)
		
		If ErrorFlag Then
			' A zero count marks this airfoil as having no usable data.
			Foil_Data_Count(Airfoil) = 0
			Exit Sub
		End If
		
		'Define matrix elements.
		Call Matrix_Setup(Airfoil)
		
		'Calculate potential distribution
		For J = 0 To Num_Alpha 'For each alpha
			'Solve for panel strengths
			For I = 1 To Foil_Data_Count(Airfoil) - 1 'Build the right hand side
				RHS(I) = Sin(Theta(I, Airfoil) - Alpha(J, Airfoil))
			Next I
			' The system has N + 2 unknowns: N - 1 tangency rows plus three Kutta rows. Only the
			' first N values of Ga are kept.
			RHS(Foil_Data_Count(Airfoil)) = 0 'These are the
			RHS(Foil_Data_Count(Airfoil) + 1) = 0 'kutta
			RHS(Foil_Data_Count(Airfoil) + 2) = 0 'conditions
			Call LUDecomposition(Foil_Data_Count(Airfoil) + 2, Error_Num) 'Performs Gauss elimination
			' Exiting here leaves this alpha and every later alpha unsolved.
			If Error_Num = 1 Then
                MsgBox("There is an error in the LUDecomposition routine." & vbCrLf & "  No solution is possible.")
                Exit Sub
			' this is a catch in case the routine produces inconsistent results
			End If
			For I = 1 To Foil_Data_Count(Airfoil) 'Save results in array
				Gamma(I, J, Airfoil) = Ga(I)
			Next I
			' Calculate Velocity and Pressure at control points
			Call Velocity_Pressure(J, Airfoil)
		Next J
		
		Exit Sub
ErrorHandler: 
		Call SaveAllParametersOnError("Calculate_Smooth")
	End Sub
	
	Private Sub Calculate_Airfoil(ByRef J As Integer)
	
		'calls individual routines for calculating lift flow field for current airfoil

        On Error GoTo ErrorHandler

        Dim I As Integer
        Dim K As Integer
        Dim Message As String
        Dim Terminate_Flag As Boolean

        If mnuInviscid.Checked Then
            Message = "Inviscid"
        Else
            Message = "Viscous"
        End If


        If J = 0 Then
            mnuAirfoil_1.Text = "Airfoil 1 - " & Header(J)
        ElseIf J = 1 Then 
            mnuAirfoil_2.Text = "Airfoil 2 - " & Header(J)
        ElseIf J = 2 Then 
            mnuAirfoil_3.Text = "Airfoil 3 - " & Header(J)
        End If

        'Define panels on airfoil surface.  Accounts for adverse pressure gradient and separation
        Call Panel_Setup(J)
		
		If ErrorFlag Then
			Foil_Data_Count(J) = 0
			Exit Sub
		End If
		
		'Define matrix elements.
		Call Matrix_Setup(J)
		
		'set upper and lower laminar-turbulent transition points when specified by the user
		If mnuViscous.Checked Then
			'Lower Surface
			If Lower_LaminarTurbulent_Transition = 1 Then
				Lower_LaminarTurbulent_Transition_Length(J) = 0
			Else 
				I = 2
				' The target x is Chord × (fraction - 0.5). For a fraction of 0.3 and a chord of 1
				' that is x = -0.2. The lower surface is scanned from index 2 toward the leading
				' edge.
				Do While Air_Foil_Profile_X(I, J) > Chord(J) * (Lower_LaminarTurbulent_Transition - 0.5)
					I = I + 1
				Loop 
				' Interpolates linearly between points I - 1 and I. Arc length is measured from
				' the lower trailing edge, so a fraction of 1 gives 0 on the lower surface and the
				' full length at point 2N-1 on the upper surface.
				Lower_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(I, J) - (Airfoil_Surface(I, J) - Airfoil_Surface(I - 1, J)) * (Air_Foil_Profile_X(I, J) - Chord(J) * (Lower_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(I, J) - Air_Foil_Profile_X(I - 1, J))
			End If
			
			'Upper Surface
			If Upper_LaminarTurbulent_Transition = 1 Then
				Upper_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(2 * Foil_Data_Count(J) - 1, J)
			Else 
				I = 2 * Foil_Data_Count(J) - 1
				Do While Air_Foil_Profile_X(I, J) > Chord(J) * (Upper_LaminarTurbulent_Transition - 0.5)
					I = I - 1
				Loop 
				Upper_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(I, J) - (Airfoil_Surface(I, J) - Airfoil_Surface(I + 1, J)) * (Air_Foil_Profile_X(I, J) - Chord(J) * (Upper_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(I, J) - Air_Foil_Profile_X(I + 1, J))
			End If
		End If
		
		
		'Calculate potential distribution
		For I = 0 To Num_Alpha 'For each alpha
			Call UpdateProgress(Message, I + 1, Num_Alpha + 1)
            ' Cleared for every alpha so that flags from an earlier run do not survive a
            ' recalculation.
            Critical_Mach_Flag(I, J) = False 'Reset Critical Mach Flag.  Critical Mach is exceeded when Karman-Tsien transformation fails below book value
            'Calculates inviscid potential flow
            Call Inviscid(I, J)

            If mnuViscous.Checked Then
				Call Viscous(I, J)
			End If
		Next I
		
        If mnuKarmanTsien.Checked And mnuViscous.Checked Then
            Terminate_Flag = False
            I = -1
            Do While I < Num_Alpha And (Not Terminate_Flag) 'Stops at first Alpha where there is a problem in compressibility equation 
                I = I + 1
                Call Calculate_Karman_Tsien_Compressibility(I, J, Terminate_Flag)
                If Terminate_Flag Then
                    Message = "Critical Mach exceeded at " & FormatNumber(Alpha(I, J) / Degree, 2) & " degree Angle of Attack" & vbCrLf & "for Airfoil " & Header(J)
                    If I = 0 Then
                        Message = Message & vbCrLf & "Compressiblity effects are not included at any Angle of Attack."
                    Else 
                        Message = Message & vbCrLf & "Compressibility effects are included for Angles of Attack" & vbCrLf & "of " &  FormatNumber(Alpha(I - 1, J) / Degree, 2) & " degrees and less.  Compressibility calculations are" & vbCrLf & "terminating and are not included for any Angle of Attack" & vbCrLf & "of " & FormatNumber(Alpha(I, J) / Degree, 2) & " and above."
                    End If
                    MsgBox(Message)
                    Critical_Mach_Flag(I, J) = True
                End If
            Loop 
            Do While I < Num_Alpha 'Flag Critical_Mach_flag for all higher Alpha's
                I = I + 1
                Critical_Mach_Flag(I, J) = True
            Loop
        End If


        'Determine Zero Lift angle of attack.  This routine always determines the
        'lowest positive zero lift angle of attack.
        Call Calculated_Zero_Lift(J)

        'Calculate Aerodynamic Center and pitching moment coefficients for all alphas
        Call Aerodynamic_Center(J)

        'Apply boundary layer displacement thickening effects to lift
        For K = 0 To Num_Alpha
            Call Lift_Pitch_Correction(K, J)
        Next K

        Exit Sub

ErrorHandler: 
		Call SaveAllParametersOnError("Calculate_Airfoil")
	End Sub
	
	Private Sub Lift_Pitch_Correction(ByRef I As Integer, ByRef J As Integer)
	
		'1. Sears (Principles of Aerodynamics)
		'   The new effective point of attack is 1/2 the increase in foil thickness
		'    due to boundary layer displacement thickening.
		'
		'2. Karamchetti (Principles of Ideal-Fluid Aerodynamics)
		'   The increase in the effective chord is equal to the increase
		'    in foil thickness due to boundary layer displacement thickening.
		
		On Error GoTo ErrorHandler
		
		' A zero coefficient, such as one cleared before recalculation, stays zero. Alpha is in
		' radians while Zero_Lift is in degrees, hence the "* Degree".
		If Lift_Coef(I, J) <> 0 Then
			'lift correction
			Lift_Coef(I, J) = Lift_Coef(I, J) + Pi * (Alpha(I, J) - Zero_Lift(J) * Degree) * Pitch_Mom_0(J) + 2 * Pi * Sin(Alpha(I, J) - Zero_Lift(J) * Degree) * Chord_Extension(J)
		End If
		
		Exit Sub
ErrorHandler: 
		Call SaveAllParametersOnError("Lift_Pitch_Correction")
	End Sub
	
	
	Public Sub Calculate_Karman_Tsien_Compressibility(ByRef K As Integer, ByRef L As Integer, ByRef Terminate_Flag As Boolean) 'Use Karman-Tsien Transformation
		
		On Error GoTo ErrorHandler
		
		Dim I As Integer
		Dim Factor As Double
		Dim VelRatio As Double
		Dim Radicand As Double
		
		' Speed of sound from the standard-atmosphere temperature at altitude MSL: 59 °F falling
		' 0.00356616 °F per foot, converted to Rankine, times 1.4 × 1716.49. At MSL = 0 this gives
		' sqrt(2403.0835 × 518.688) ≈ 1116 ft/s, so Free_Stream is read in ft/s.
		Mach = Free_Stream(K, L) / ((2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5)
		' The cap keeps 1 - Mach² positive, so the square roots in Factor and in the
		' Prandtl-Glauert divisors stay real. The message shows only for the first alpha, but the
		' cap applies on every call.
		If Mach >= 0.9 Then
			If K = 0 Then MsgBox("The free stream velocity is greater than 0.90 Mach." & vbCrLf & "Calculations are being performed at an assumed value of 0.90 Mach.")
			Mach = 0.9
			'This serves as a warning that the flow will become supsersonic at a velocity
			'lower than physically possible.
		End If
		
		
		' Karman-Tsien parameter. At Mach 0.5 it is 0.25 / (1 + 0.866)² ≈ 0.0718.
		Factor = (Mach * Mach) / ((1 + (1 - Mach * Mach) ^ 0.5) ^ 2)
		I = 0
		
		'Check if Critical Mach is exceeded.  Critical Mach is exceeded when Karman-Tsien
        '   transformation fails below book value for MACH = 0.9
        Do While I < (2 * Foil_Data_Count(L) - 1)
            I = I + 1
            VelRatio = Velocity(I, K, L) / Free_Stream(K, L) 'Velocity ratio
            If VelRatio = 1 Then VelRatio = 1.00001 'Avoid infinities
            VelRatio = VelRatio * (1 - Factor) / (1 - Factor * (VelRatio ^ 2)) 'Karman-Tsien Transformation for compressibility effects on velocity
            ' A negative radicand cannot be raised to the 3.5 power used below, so the pressure
            ' formula is never reached for this alpha.
            Radicand = (1 + ((1.4 - 1) / 2) * (Mach ^ 2) * (1 - (VelRatio ^ 2))) 'Radicand in Karman-Tsien pressure equation
            If Radicand < 0 Then 'Critical Mach is exceeded: changes terminate flag to True.
                Terminate_Flag = True
                ' Forces the scan to end at the first failing point.
                I = 2 * Foil_Data_Count(L) - 1
            End If
        Loop 
		
		' This routine only ever sets Terminate_Flag to True, so the caller must pass False for
		' the correction to run.
		If Not Terminate_Flag Then
			For I = 1 To 2 * Foil_Data_Count(L) - 1
				VelRatio = Velocity(I, K, L) / Free_Stream(K, L) 'Velocity ratio
				If VelRatio = 1 Then VelRatio = 1.00001 'Avoid infinities
				VelRatio = VelRatio * (1 - Factor) / (1 - Factor * (VelRatio ^ 2)) 'Karman-Tsien Transformation for compressibility effects on velocity
				' Isentropic pressure coefficient with gamma = 1.4, so the exponent is 3.5.
				Press_Coef(I, K, L) = (2 / (1.4 * (Mach ^ 2))) * (((1 + ((1.4 - 1) / 2) * (Mach ^ 2) * (1 - (VelRatio ^ 2))) ^ (1.4 / (1.4 - 1))) - 1) 'Karman-Tsien Transformation for compressibility effects on pressure coefficients
			Next I
			'apply lift correction only after velocity distribution and pressure coefficients
			'are corrected.  use values calculated in corrected velocity distribution for pressure
			'integration instead of first order prandtl glauert correction, since pressure coefficient
			'near leading and trailing edges are significantly different in places
			Lift_Coef(K, L) = Lift_Coef(K, L) / ((1 - Mach ^ 2) ^ 0.5) 'Prandtl-Glauert correction for lift coefficient (first order compressibility correction)
            Pitch_Mom_25(K, L) = Pitch_Mom_25(K, L) / ((1 - Mach ^ 2) ^ 0.5)
            Drag_Coef(K, L) = Drag_Coef(K, L) / ((1 - Mach ^ 2) ^ 0.5) 'Prandtl-Glauert correction for drag coefficient (first order compressibility correction)
        End If

        Exit Sub
		
ErrorHandler: 
		Call SaveAllParametersOnError("Calculate_Karman_Tsien_Compressibility")
	End Sub
End Class
