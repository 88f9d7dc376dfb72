Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills rows 0 to Num_Alpha of section J. Row Num_Alpha gets the maximum-lift angle. Row 0
    ''' gets the angle whose lift keeps Free_Stream^2*Lift_Coef equal to its value at maximum lift.
    ''' The rows between get evenly spaced angles, with Free_Stream solved for the same product.
    ''' </summary>
    Private Sub Calculate_Constant_Lift(ByRef J As Integer)
        'Calculate pressure distribution and locate separation points for multiple angles of attack and Reynolds numbers
        'Angles of attack are set so that the angles at minimum and maximum Lift are calculated, but the angles
        'between the minimum and maximum Angles of Attack
        '    are spaced evenly - this is the source of the constant lift
        'designator.  The regular calculations calculate Re while holding AoA constant - this model holds Cl
        'constant and calculates AoA as a function of Re.  The velocity profiles differ somewhat from the results obtainedin the
        'regular calculations because the regular calculations are set up to obtain the highest Re/Cl combination
        'while this model minimizes Re for a give Cl.
        Dim J1, I, K As Integer

        ' Any runtime error here, or in a called routine without its own handler, ends in
        ' ErrHandler, which reruns at constant Reynolds number.
        On Error GoTo ErrHandler
        ProgressBarControl.ProgressBar.Value = 0
        ProgressBarControl.Visible = True

        UpdateProgress("Finding Minimum Angle of Attack:", 1, Num_Alpha + 1)

        ' Initialize variables
        For I = 0 To Num_Alpha
            Lift_Coef(I, J) = 0.0#
            Drag_Coef(I, J) = 0.0#
            Upper_Separation_Length(I, J) = 0.0#
            Lower_Separation_Length(I, J) = 0.0#
            Upper_Transition_Length(I, J) = 0.0#
            Lower_Transition_Length(I, J) = 0.0#
            Critical_Mach_Flag(I, J) = False

            For J1 = 1 To 501
                Press_Coef(J1, I, J) = 0.0#
                Velocity(J1, I, J) = 0.0#
            Next J1

        Next I

        ' Break up the airfoil surface into panels and set the panel angle and control point
        Panel_Setup(J)
        If ErrorFlag Then
            'Error occured in the Panel_Setup routine
            Foil_Data_Count(J) = 0
            Exit Sub
        End If

        ' Set up the [A] matrix - see Katz, Plotkin for reference
        Matrix_Setup(J)

        ' Modify the Airfoil profile for a laminar turbulent tansition if required
        If Lower_LaminarTurbulent_Transition <> 1.0# Then
            I = 2
            ' X is measured so that chord fraction t lies at Chord*(t-0.5). The walk stops at the
            ' first point at or ahead of the transition, and starting at 2 keeps I-1 valid. The
            ' arc length is then interpolated in X: lengths 10 and 12 at X 5 and 3 give 11 for X =
            ' 4.
            Do While Air_Foil_Profile_X(I, J) > Chord(J) * (Lower_LaminarTurbulent_Transition - 0.5#)
                I = I + 1
            Loop
            ' A fractional panel is used to locate the transition point
            Lower_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(I, J) - (Airfoil_Surface(I, J) - Airfoil_Surface(I - 1, J)) * (Air_Foil_Profile_X(I, J) - Chord(J) * (Lower_LaminarTurbulent_Transition - 0.5#)) / (Air_Foil_Profile_X(I, J) - Air_Foil_Profile_X(I - 1, J))
        Else
            ' Arc length is measured from data point 1. Both 0 and the entry 2N-1 used for the
            ' upper surface therefore place the transition at a trailing-edge point.
            Lower_LaminarTurbulent_Transition_Length(J) = 0.0#
        End If

        ' The Karman-Trefftz and Karman Tsien transformations make the last point slightly less than the chord
        ' distance so no adjustment is required for the upper surface
        If Upper_LaminarTurbulent_Transition <> 1.0# Then
            ' Modify the Airfoil profile for a laminar turbulent tansition if required
            I = 2 * Foil_Data_Count(J) - 1
            ' This is the same search from the last profile point toward lower indices, with I+1
            ' as the point behind the target.
            Do While Air_Foil_Profile_X(I, J) > Chord(J) * (Upper_LaminarTurbulent_Transition - 0.5#)
                I = I - 1
            Loop
            ' A fractional panel is used to locate the transition point
            Upper_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(I, J) - (Airfoil_Surface(I, J) - Airfoil_Surface(I + 1, J)) * (Air_Foil_Profile_X(I, J) - Chord(J) * (Upper_LaminarTurbulent_Transition - 0.5#)) / (Air_Foil_Profile_X(I, J) - Air_Foil_Profile_X(I + 1, J))
        Else
            ' If the laminar-turbulent transition is not used then the turbulent separation point starts at the trailing edge
            Upper_LaminarTurbulent_Transition_Length(J) = Airfoil_Surface(2 * Foil_Data_Count(J) - 1, J)
        End If

        ' Find the angle for 0 Lift
        Dim dAlpha As Double
        For I = 0 To Num_Alpha
            ' The inviscid sweep runs from -8 to +22 degrees; Num_Alpha = 10 gives 3-degree steps.
            Alpha(I, J) = (-8.0# + I * 30.0# / Num_Alpha) * Degree

            ' Find the pressure distribution using source-vortex panels
            Inviscid(I, J)

        Next I

        ' Calculate the Zero Lift angle of attack by interpolating the data from the previous loop
        Calculated_Zero_Lift(J)

        ' Calculate the specific location on the airfoil chord at which the moment is the same for all angles of attack
        'The Aerodynamic center is not affected by viscous or compressibility effects
        Aerodynamic_Center(J)

        For I = 0 To Num_Alpha
            Lift_Pitch_Correction(I, J)
        Next I

        ' Calculate the lift slope
        Dim diff As Double
        ' This is the lift slope per unit Alpha between the two end rows of the inviscid sweep. It
        ' seeds the search for row 0.
        diff = (Lift_Coef(Num_Alpha, J) - Lift_Coef(0, J)) / (Alpha(Num_Alpha, J) - Alpha(0, J))

        ' First find the minimum free stream velocity for minimum lift
        ' Calculate maximum speed using minimum lift at X Alpha at lift slope
        UpdateProgress("Finding Max AoA:", 2, Num_Alpha + 1)
        ' Free_Stream of rows 0 and Num_Alpha are taken as given here; only the rows between are
        ' recalculated.
        Reynolds(0, J) = Free_Stream(0, J) * Rho * Chord(J) / Viscosity
        Reynolds(Num_Alpha, J) = Free_Stream(Num_Alpha, J) * Rho * Chord(J) / Viscosity

        'First find the max AoA
        'Use 4 degrees for AoA increment
        dAlpha = 4.0# * Degree
        Dim old_alpha, maxLift As Double
        maxLift = 0.0#
        'Start at the zero lift angle of attack
        Alpha(Num_Alpha, J) = Zero_Lift(J) * Degree
        Dim ItCount As Integer
        Dim CritMachFlag As Boolean
        'Loop while increment is greater than 0.005 degrees
        ItCount = 0
        ' On overshoot the step reverses and shrinks fourfold: 4, 1, 0.25, 0.0625 and 0.015625
        ' degrees. The next step, 0.0039, ends the loop, so five reversals are needed unless the
        ' 30 passes run out first.
        Do While System.Math.Abs(dAlpha) > 0.005 * Degree And ItCount < 30 'Max 30 iterations
            ' Calculate the Higher angle of attack Free Stream values
            Alpha(Num_Alpha, J) = Alpha(Num_Alpha, J) + dAlpha

            ' Find the pressure distribution using source-vortex panels
            Inviscid(Num_Alpha, J)

            ' Calculate the boundary layer characteristics
            Viscous(Num_Alpha, J)

            ' Assume no Karman-Tsien if flag not set
            CritMachFlag = False

            'If Karman Tsien compressibility correction selected then find Cp at critical Mach number
            If mnuKarmanTsien.Checked Then Calculate_Karman_Tsien_Compressibility(Num_Alpha, J, CritMachFlag)

            ' Correct the lift coefficient and the angle of attack for the effect of the displacement thickness
            Lift_Pitch_Correction(Num_Alpha, J)
            If Lift_Coef(Num_Alpha, J) < maxLift Then
                'We have just passed the peak lift coefficient - step back and reduce the increment
                Alpha(Num_Alpha, J) = old_alpha
                dAlpha = -dAlpha / 4
            Else
                'Record the highest value
                maxLift = Lift_Coef(Num_Alpha, J)
                old_alpha = Alpha(Num_Alpha, J)
            End If
            ItCount = ItCount + 1
        Loop

        ' CritMachFlag holds the result of the last pass only.
        If CritMachFlag Then
            MsgBox("Critical Mach exceeded at the maximum Angle of Attack." & vbCrLf & "Compressibility effects are not calculated for" & vbCrLf & "Airfoil " & Header(J) & vbCrLf & "at " & FormatNumber(Alpha(Num_Alpha, J) / Degree, 2) & " degree Angle of Attack.")
            Critical_Mach_Flag(Num_Alpha, J) = True
        End If
        ' The last pass may have been a rejected step, so the best lift and its angle are put
        ' back.
        Lift_Coef(Num_Alpha, J) = maxLift
        Alpha(Num_Alpha, J) = old_alpha
        'Now that we have maxAoA, we can calculate the corresponding value for minAoA
        'We want to be sure we have a constant Lift, so we keep the same ClSquare Value
        'Make the lower Lift = Upper Lift X Vo2/V2

        'We want to keep the same Clsquare value, so iterate until we find it
        Dim ClSquare As Double
        ' Free_Stream 30 and Cl 1.2 at maximum lift give 1080. A Free_Stream of 60 in row 0 then
        ' needs Cl = 1080/3600 = 0.3.
        ClSquare = System.Math.Pow(Free_Stream(Num_Alpha, J), 2) * Lift_Coef(Num_Alpha, J)
        'The value of Lift for Min AoA = CLSQ/VsubinfinW^2
        Dim ClSquare_on_min_AoA As Double
        ClSquare_on_min_AoA = ClSquare / System.Math.Pow(Free_Stream(0, J), 2)

        Dim Min_AoA, ClPrev As Double
        ' Starting at the zero-lift angle with ClPrev = 0, the first step is target/slope, so 0.3
        ' at slope 6 gives 0.05. After each pass diff becomes the secant through the last two
        ' points.
        Min_AoA = Zero_Lift(J) * Degree
        'Use the slope from the max AoA
        'Start by looping through the iterations until the value converges on the correct value.  Use a Newton - Rhapson approach
        'At each step use the value of Cl(Min_AoA) to find CL_sq(Min_AoA) and use the difference between the calculated value and
        'the required value ClSquare_on_min_AoA/(ClSquare at max AoA)
        'When the difference is less than 0.00005, or the maximum number iterations has been passed, exit the loop
        Lift_Coef(0, J) = 0.0#
        'set the values for the first iteration
        ClPrev = 0.0#
        ItCount = 0
        ' Lift_Coef(0, J) is zeroed first, so the loop runs unless the target itself is within
        ' 0.00005 of 0.
        Do While System.Math.Abs(Lift_Coef(0, J) - ClSquare_on_min_AoA) > 0.00005 And ItCount < 10
            Alpha(0, J) = Min_AoA + (ClSquare_on_min_AoA - ClPrev) / diff
            ' Find the pressure distribution using source-vortex panels
            Inviscid(0, J)

            ' Calculate the boundary layer characteristics
            Viscous(0, J)

            'assume no Karman-Tsien
            CritMachFlag = False

            'If Karman Tsien compressibility correction selected then find Cp at critical Mach number
            If mnuKarmanTsien.Checked Then Calculate_Karman_Tsien_Compressibility(0, J, CritMachFlag)

            ' Correct the lift coefficient and the angle of attack for the effect of the displacement thickness
            Lift_Pitch_Correction(0, J)

            diff = (Lift_Coef(0, J) - ClPrev) / (Alpha(0, J) - Min_AoA)
            ClPrev = Lift_Coef(0, J)
            Min_AoA = Alpha(0, J)
            ItCount = ItCount + 1
        Loop

        If CritMachFlag Then
            MsgBox("Critical Mach exceeded at the minimum Angle of Attack." & vbCrLf & "Compressibility effects are not calculated for" & vbCrLf & "Airfoil " & Header(J) & vbCrLf & "at " & FormatNumber(Alpha(0, J) / Degree, 2) & " degree Angle of Attack.")
            Critical_Mach_Flag(0, J) = True
        End If

        'Now that we have min AoA and Max AoA, calculate the intermediate values
        UpdateProgress("Finding Max AoA:", 1, Num_Alpha + 1)

        'Use an interative process to find the angle and lift that produce the required value of Vsubinf^2 Cl
        'Set the first row
        'First find the difference between to old AoA increment and the new AoA increment
        dAlpha = (Alpha(Num_Alpha, J) - Alpha(0, J)) / (Num_Alpha)
        'set the slope the same as the first iteration will adjust slightly for compressibility and circulation effects
        diff = (Lift_Coef(Num_Alpha, J) - Lift_Coef(0, J)) / (Alpha(Num_Alpha, J) - Alpha(0, J))
        For I = 1 To Num_Alpha - 1
            UpdateProgress("Finding Remainder:", I + 2, Num_Alpha + 1)
            ' Find the next increment of Alpha (based on the previous value of Alpha)
            Alpha(I, J) = Alpha(I - 1, J) + dAlpha
            'Set the initial conditions so the iterative process starts
            Dim diff2 As Double
            ' Setting diff2 to 1 forces at least one pass. The loop ends when
            ' ClSquare-Free_Stream^2*Lift_Coef is within 0.0005 or after 10 passes, and each pass
            ' takes Free_Stream from the previous lift.
            diff2 = 1.0#
            ItCount = 0
            ' Linear prediction from the previous row and slope. It gives the first Free_Stream
            ' guess, sqrt(ClSquare/Cl).
            Lift_Coef(I, J) = Lift_Coef(I - 1, J) + diff * dAlpha
            'Iterating until the difference is small enough of the maximum number of iterations is exceeded
            Do While System.Math.Abs(diff2) > 0.0005 And ItCount < 10
                ' Calculate new free stream velocity at iteration increment
                Free_Stream(I, J) = (ClSquare / Lift_Coef(I, J)) ^ 0.5
                Reynolds(I, J) = Free_Stream(I, J) * Rho * Chord(J) / Viscosity

                ' Find the pressure distribution using source-vortex panels
                Inviscid(I, J)

                ' Calculate the boundary layer characteristics
                Viscous(I, J)

                CritMachFlag = False

                'If Karman Tsien compressibility correction selected then find Cp at critical Mach number
                If mnuKarmanTsien.Checked Then Calculate_Karman_Tsien_Compressibility(I, J, CritMachFlag)

                ' Correct the lift coefficient and the angle of attack for the separated region displacement thickness
                If Lift_Coef(I, J) > 0.0# Then Lift_Pitch_Correction(I, J)

                ' Calculate the new free stream velocity
                diff2 = ClSquare - System.Math.Pow(Free_Stream(I, J), 2) * Lift_Coef(I, J)
                ItCount = ItCount + 1
                ' Repeat the process until the free stream velocities converge
            Loop


            If CritMachFlag Then
                MsgBox("Critical Mach exceeded." & vbCrLf & "Compressibility effects are not calculated for" & vbCrLf & "Airfoil " & Header(J) & vbCrLf & "at " & FormatNumber(Alpha(I, J) / Degree, 2) & " degree Angle of Attack.")
                Critical_Mach_Flag(I, J) = True
            End If

            'Find the slope for the next iteration
            diff = (Lift_Coef(I, J) - Lift_Coef(I - 1, J)) / dAlpha
        Next I
        ProgressBarControl.Visible = False
        Refresh()
        Exit Sub

ErrHandler:  ' Error handler.
        ' Messages number sections from 1, so section J is shown as J+1.
        MsgBox("It is not possible to complete the calculation for Airfoil " & FormatNumber(J + 1, 0) & vbCrLf & "Calculations will restart using a constant Reynolds number.")
        ' Sections 1 and 2 take section 0's chord. Every row of all three sections takes section
        ' J's row-0 Reynolds number and angles, with Free_Stream set to MaxSpeed.
        Chord(1) = Chord(0)
        Chord(2) = Chord(0)

        ' Initialize variables
        For I = 0 To Num_Alpha
            For K = 0 To 2
                Reynolds(I, K) = Reynolds(0, J)
                Alpha(I, K) = Alpha(I, J)
                Free_Stream(I, K) = MaxSpeed

            Next K

        Next I
        ' The menu handler is called directly, so the constant-Reynolds rerun happens inside this
        ' error handler.
        mnuViscous_Click(mnuViscous, New System.EventArgs())


    End Sub
	
	''' <summary>
	''' Clears rows 0 to Num_Alpha of sections 0 to 2 and points 1 to 501. This is the same reset
	''' Calculate_Constant_Lift does for one section.
	''' </summary>
	Public Sub Initialize()
        Dim J, K, L As Integer

		'Initialize variables
		For J = 0 To Num_Alpha
            For L = 0 To 2
                Lift_Coef(J, L) = 0.0#
                Drag_Coef(J, L) = 0.0#
                Upper_Separation_Length(J, L) = 0.0#
                Lower_Separation_Length(J, L) = 0.0#
                Upper_Transition_Length(J, L) = 0.0#
                Lower_Transition_Length(J, L) = 0.0#
                Critical_Mach_Flag(J, L) = False

                For K = 1 To 501
                    Press_Coef(K, J, L) = 0.0#
                    Velocity(K, J, L) = 0.0#
                Next K

            Next L

        Next J
	End Sub
	
	Public Sub Panel_Setup(ByRef K As Integer)
		'Break up the airfoil surface into panels and set the panel angle and control point
		
        Dim I, J As Integer
        Dim dx, dy, dx2, dy2 As Double

        On Error GoTo HandleError
        ' ErrorFlag is cleared here, so a failed ATAN3 call during this run is what the caller
        ' sees afterward.
        ErrorFlag = False

		'The units used for distances in the progam are a function of %chord.
		' Initialise the variables
		For I = 1 To 250
			Pan_Length(I, K) = 0.0#
			Control_X(I, K) = 0.0#
			Control_Y(I, K) = 0.0#
			Theta(I, K) = 0.0#
			Control_Length(I, K) = 0.0#
        Next I

        For I = 1 To 501
            Airfoil_Surface(I, K) = 0.0#
            Air_Foil_Profile_X(I, K) = 0.0#
            Air_Foil_Profile_Y(I, K) = 0.0#
            Air_Foil_Profile_Theta(I, K) = 0.0#
        Next I

        ' Calculate the Pan angles and lengths
        For I = 1 To Foil_Data_Count(K) - 1
            dx = Air_Foil_Data_X(I + 1, K) - Air_Foil_Data_X(I, K)
            dy = Air_Foil_Data_Y(I + 1, K) - Air_Foil_Data_Y(I, K)
            Pan_Length(I, K) = (dx ^ 2 + dy ^ 2) ^ 0.5

            ' Calculate the location of the control points
            Control_X(I, K) = 0.5 * (Air_Foil_Data_X(I, K) + Air_Foil_Data_X(I + 1, K))
            Control_Y(I, K) = 0.5 * (Air_Foil_Data_Y(I, K) + Air_Foil_Data_Y(I + 1, K))

            ' find the pan angle in radians
            Theta(I, K) = ATAN3(dy, dx)
        Next I

        'Find the control length for the first panel
        dx = Control_X(1, K) - Air_Foil_Data_X(1, K) 'distance from point to control point
        dy = Control_Y(1, K) - Air_Foil_Data_Y(1, K) 'distance from point to control point
        Control_Length(1, K) = (dx ^ 2 + dy ^ 2) ^ 0.5

        ' Find the control length for the other panels
        For I = 2 To Foil_Data_Count(K) - 1
            dx = Air_Foil_Data_X(I, K) - Control_X(I - 1, K) 'distance from control point to next point
            dy = Air_Foil_Data_Y(I, K) - Control_Y(I - 1, K) 'distance from control point to next point
            dx2 = Control_X(I, K) - Air_Foil_Data_X(I, K) 'distance from control point to new control point
            dy2 = Control_Y(I, K) - Air_Foil_Data_Y(I, K) 'distance from control point to new control point
            Control_Length(I, K) = Control_Length(I - 1, K) + (dx ^ 2 + dy ^ 2) ^ 0.5 + (dx2 ^ 2 + dy2 ^ 2) ^ 0.5
        Next I

        'Calculate the Panel lengths and angles on the airfoil surface for the separation lengths
        Airfoil_Surface(1, K) = 0.0#
        ' Airfoil_Surface(2I) equals Control_Length(I), and Airfoil_Surface(2I+1) is the arc
        ' length to data point I+1, so entry 2N-1 is the whole perimeter.
        J = 2
        For I = 1 To Foil_Data_Count(K) - 1
            ' Add the distance from the last point to the control point and back again
            Airfoil_Surface(J, K) = Control_Length(I, K)
            J = J + 1
            ' Add the distance from the control point to the next point to get the next panel length
            dx = Air_Foil_Data_X(I + 1, K) - Control_X(I, K)
            dy = Air_Foil_Data_Y(I + 1, K) - Control_Y(I, K)
            Airfoil_Surface(J, K) = Airfoil_Surface(J - 1, K) + (dx ^ 2 + dy ^ 2) ^ 0.5
            J = J + 1
        Next I

        'Calculate the panel angles and lengths for the laminar-tubulent transition
        J = 1
        I = 1
        ' First point is the first data point
        Air_Foil_Profile_X(J, K) = Air_Foil_Data_X(I, K)
        Air_Foil_Profile_Y(J, K) = Air_Foil_Data_Y(I, K)
        Air_Foil_Profile_Theta(J, K) = Theta(I, K)
        J = J + 1
        'Next point is the first control point
        Air_Foil_Profile_X(J, K) = Control_X(I, K)
        Air_Foil_Profile_Y(J, K) = Control_Y(I, K)
        Air_Foil_Profile_Theta(J, K) = Theta(I, K)
        J = J + 1
        For I = 2 To Foil_Data_Count(K) - 1
            Air_Foil_Profile_X(J, K) = Air_Foil_Data_X(I, K)
            ' ATAN3 angles lie in [0, 2*Pi), so a plain mean of 350 and 10 degrees gives 180.
            ' Adding Pi below turns that into 360, the same direction as the 0 between them.
            Air_Foil_Profile_Y(J, K) = Air_Foil_Data_Y(I, K)
            ' Set the pan angle to the average of the angles before and after - same code works on leading edge
            Air_Foil_Profile_Theta(J, K) = (Theta(I, K) + Theta(I - 1, K)) / 2.0#
            ' If the angles are separated by more than Pi then the point is on a concave region of the airfoil surface
            If System.Math.Abs(Theta(I, K) - Theta(I - 1, K)) > Pi Then Air_Foil_Profile_Theta(J, K) = Air_Foil_Profile_Theta(J, K) + Pi
            J = J + 1
            Air_Foil_Profile_X(J, K) = Control_X(I, K)
            Air_Foil_Profile_Y(J, K) = Control_Y(I, K)
            Air_Foil_Profile_Theta(J, K) = Theta(I, K)
            J = J + 1
        Next I

        'Fix up the last point, which needs to be on the traiiling edge point, not the second last control point
        Air_Foil_Profile_X(2 * Foil_Data_Count(K) - 1, K) = Air_Foil_Data_X(Foil_Data_Count(K), K)
        Air_Foil_Profile_Y(2 * Foil_Data_Count(K) - 1, K) = Air_Foil_Data_Y(Foil_Data_Count(K), K)
        Air_Foil_Profile_Theta(2 * Foil_Data_Count(K) - 1, K) = Theta(Foil_Data_Count(K) - 1, K)

        Exit Sub
HandleError:
        SaveAllParametersOnError("Panel_Setup")
		Exit Sub
	End Sub
	
	''' <summary>
	''' Returns the direction of the vector (B, A) in [0, 2*Pi). ATAN3(1, -1) is 3*Pi/4, ATAN3(-1,
	''' 1) is 7*Pi/4, and both arguments 0 give Pi/2.
	''' </summary>
	Public Function ATAN3(ByRef A As Double, ByRef B As Double) As Double
        ' Calculate the four quadrand inverse tangent of x and y

        Dim result As Double

        On Error GoTo HandleError

        ' With A = 0 the direction lies along the x axis: 0 for positive B, Pi for negative B.
        If System.Math.Abs(A) = 0.0# Then
            result = (1.0# - System.Math.Sign(B)) * Pi / 2.0#
            ATAN3 = result
            Exit Function
        End If

        ' This gives Pi/2 for positive A and 3*Pi/2 for negative A. It is the answer when B is 0,
        ' and otherwise the base that the Atan term is added to.
        result = (2.0# - System.Math.Sign(A)) * Pi / 2.0#
        If System.Math.Abs(B) = 0.0# Then
            ATAN3 = result
            Exit Function
        End If
        ATAN3 = result + System.Math.Sign(A) * System.Math.Sign(B) * (System.Math.Abs(System.Math.Atan(A / B)) - Pi / 2.0#)

        Exit Function
' A NaN argument makes Math.Sign throw and lands here. ErrorFlag is then True and the return value
' stays 0.
HandleError:
        'There is a problem with the data file, or the algorithm
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Atan3 subroutine." & vbCrLf & "Please report all errors to errors@wingsoftware.example")
        ErrorFlag = True
        Exit Function
    End Function

    ''' <summary>
    ''' Unknowns 1 to N are strengths at the N data points, shared by neighbouring panels. Rows 1 to
    ''' N-1 are control-point conditions, and rows N to N+2 add extra conditions with unknowns N+1
    ''' and N+2. The routine also sets the trailing-edge angles and Chord_Extension.
    ''' </summary>
    Public Sub Matrix_Setup(ByRef K As Integer)
        'Set up the square matrix representing the velocity components of a panel for
        ' each other panel in the airfoil, as explained in Katz Plotkin, Low Speed Aerodynamics
        'The [A] matrix is used to determine the strength of the sources or vortices at each panel
        ' the [B] matrix is used to match the velocity to the airfoil surface shape
        'Airfoil data points are numbered clockwise from the trailing edge

        Dim I, J As Integer
        Dim N, M As Integer
        Dim St, Xco, Den, Num, A1x, A1y, Theta2 As Double
        Dim TempCn4, TopOpt, TopN, BottomOpt, DY, DX As Double

        On Error GoTo HandleError
        ' initialize the soutce-vortex matrix
        'Add two elements to accomodate the conditions for equal lengths at
        'the junction of the upper and lower surfaces
        For I = 1 To Foil_Data_Count(K) + 3
            For J = 1 To Foil_Data_Count(K) + 3
                An(I, J) = 0.0#
            Next J
        Next I

        For I = 1 To Foil_Data_Count(K) - 1
            For J = 1 To Foil_Data_Count(K) - 1
                If I = J Then
                    'Place -1 along the diagonal
                    'These values are from the (2 * pi * s) part of the equations
                    'because the s value is 1, I left that value out so the diagonal
                    'elements in the matrix are -1
                    'The diagonal elements are related to the lines surrounding this panel because
                    'by placing a source or vortex at i, i, the only components of the surrounding panels that are affected are the components
                    'perpendicular (sources) &/ or parallel (vortices) to these diagonal elements
                    CN1(I, J) = -1.0#
                    CN2(I, J) = 1.0#
                    CT1(I, J) = Pi / 2.0#
                    CT2(I, J) = Pi / 2.0#
                Else
                    ' A1x is minus the projection, onto panel J's direction, of the offset from
                    ' the first point of panel J to control point I. A1y is the squared length of
                    ' that offset.
                    A1x = -(Control_X(I, K) - Air_Foil_Data_X(J, K)) * System.Math.Cos(Theta(J, K)) - (Control_Y(I, K) - Air_Foil_Data_Y(J, K)) * System.Math.Sin(Theta(J, K))
                    A1y = (Control_X(I, K) - Air_Foil_Data_X(J, K)) ^ 2 + (Control_Y(I, K) - Air_Foil_Data_Y(J, K)) ^ 2
                    St = System.Math.Sin(Theta(I, K) - Theta(J, K))
                    Theta2 = System.Math.Cos(Theta(I, K) - Theta(J, K))
                    'These variables are the terms in the integral of the source and vortices made dimensionless
                    Num = (Control_X(I, K) - Air_Foil_Data_X(J, K)) * System.Math.Sin(Theta(J, K)) - (Control_Y(I, K) - Air_Foil_Data_Y(J, K)) * System.Math.Cos(Theta(J, K))
                    Den = System.Math.Log(1.0# + (Pan_Length(J, K) ^ 2 + 2.0# * A1x * Pan_Length(J, K)) / A1y)
                    'make sure we really want a tangent (arctan indeterminate if cos = 0.0#)
                    Xco = System.Math.Atan(Num * Pan_Length(J, K) / (A1y + A1x * Pan_Length(J, K)))
                    'If the value of Arctan= 0 then don't worry, because the line is horiztonal and the Arctan = 0
                    If A1y + A1x * Pan_Length(J, K) < 0.0# Then
                        'If the line is concave then so is the tangent
                        'Force it to be convex by adding 180 degrees or subtracting 180 degrees
                        'adding 180 degrees was used here, but it not obvious why one is better than the other
                        Xco = Xco + Pi
                    End If
                    'Keep the arctan between +180 and -180 degrees so simple calculations work with the diagonal offset
                    If Xco > Pi Then Xco = Xco - 2.0# * Pi
                    DY = (Control_X(I, K) - Air_Foil_Data_X(J, K)) * System.Math.Sin(Theta(I, K) - 2.0# * Theta(J, K)) + (Control_Y(I, K) - Air_Foil_Data_Y(J, K)) * System.Math.Cos(Theta(I, K) - 2.0# * Theta(J, K))
                    DX = (Control_X(I, K) - Air_Foil_Data_X(J, K)) * System.Math.Cos(Theta(I, K) - 2.0# * Theta(J, K)) - (Control_Y(I, K) - Air_Foil_Data_Y(J, K)) * System.Math.Sin(Theta(I, K) - 2.0# * Theta(J, K))
                    'three terms are set for each CN1,2) element representing the 1/2, 1 and
                    'slope variation for the Panel length
                    CN2(I, J) = Theta2 + 0.5 * DX * Den / Pan_Length(J, K) - (A1x * St + Theta2 * Num) * Xco / Pan_Length(J, K)
                    CN1(I, J) = 0.5 * Theta2 * Den + St * Xco - CN2(I, J)
                    CT2(I, J) = St + 0.5 * DY * Den / Pan_Length(J, K) + (A1x * Theta2 - St * Num) * Xco / Pan_Length(J, K)
                    CT1(I, J) = 0.5 * St * Den - Theta2 * Xco - CT2(I, J)
                End If
            Next J
        Next I

        'Use the Katz and Plotkin conditions to simplify the matrix (refer to equation 11-66 in symbols)
        For I = 1 To Foil_Data_Count(K) - 1
            ' Put the nth row of the CN1 matrix in the first term of the nth element
            ' of the An matrix
            ' This term represents contribution of the center panel to itself
            An(I, 1) = CN1(I, 1)
            'This begins the source strength integral
            'Set the nth row of the nth element of the An matrix to the sum of the nth rows
            ' of the nth element of the CN1 matrix and the n-1th element of the CN2 matrix
            'This sets the matrix to represent the effect of the N-1th element along the Control
            'line of the Nth element, in addition to the effect of itself the CN1 entries do not
            'include the effect of the n-1th element
            For J = 2 To Foil_Data_Count(K) - 1
                'This copies the CN1 & CN2 values into the An row, column but left out half of the
                'effect of the new panel created earlier.  The CN1 value in the for loop is for the
                'panel being evaluated so the effect is 1/2.  The effect of the new panel is not
                'suitable, whereas the other panels are the equal and opposite to these
                'where measured on the control point for the other element (second subscripat) so they
                'are equal to -CN1(I,J) and can be be added to the 1/2 CN1(I,I) line
                An(I, J) = CN1(I, J) + CN2(I, J - 1)
            Next J
            ' Put the nth row of the CN2 matrix into the last term of the ith row of the
            ' An matrix.  This term represents the contribution of the -1st element to
            ' the nth element
            An(I, Foil_Data_Count(K)) = CN2(I, Foil_Data_Count(K) - 1)
        Next I

        ' Rows 1 to N-1 now hold one unknown per data point. Node J takes CN1 of panel J plus CN2
        ' of panel J-1, so N points give N nodal strengths for N-1 panels.
        For I = Foil_Data_Count(K) To Foil_Data_Count(K) + 2
            For J = 1 To Foil_Data_Count(K) + 2
                An(I, J) = 0.0#
            Next J
        Next I

        'Start points are modified for additional conditions so Kutta condition is an equation plus
        'no separation and Kelvin's condition each get one to make up for the variables added to
        'allow for leading and trailing edge panels

        ' Place 0's in the remaining rows
        For I = 1 To Foil_Data_Count(K) - 1
            J = Foil_Data_Count(K)
            An(I, J + 1) = 0.0#
            ' Column N+2 has weight 1 in every control-point row, and column N+1 has weight 0 in
            ' those rows.
            An(I, J + 2) = 1.0#
        Next I

        'Set the integral source strength equal to 1 for leading & trailing panels
        'this assures continuity from 0-1
        ' Set the total source strength for the first and last panel at 1
        An(Foil_Data_Count(K), 1) = 1.0#
        ' Row N holds only nodes 1 and N, each with weight 1. These are the two trailing-edge
        ' points used for the angles below.
        An(Foil_Data_Count(K), Foil_Data_Count(K)) = 1.0#

        ' set the source-vortex strengths equal for vortices at leading edge
        J = 2
        '           set the difference for continuity and constant vortex strength then make the
        '           sum of 1,2 and 3 equal to zero
        DX = Pan_Length(J - 1, K) + Pan_Length(J, K)
        TempCn4 = Pan_Length(J - 1, K)
        TopOpt = TempCn4 * TempCn4 / 2.0#
        TopN = Pan_Length(J - 1, K) * Pan_Length(J, K)
        An(Foil_Data_Count(K) + 1, J - 1) = -1.0# + TempCn4 / DX + TopOpt / TopN
        An(Foil_Data_Count(K) + 1, J) = 1.0# - 2.0# * TopOpt / TopN
        ' The three coefficients of this row always add to zero, so a constant strength over nodes
        ' 1 to 3 satisfies it. With both panel lengths 1 they come out exactly -1+0.5+0.5=0, 1-1=0
        ' and -0.5+0.5=0, which is the all-zero case caught below.
        An(Foil_Data_Count(K) + 1, J + 1) = -TempCn4 / DX + TopOpt / TopN
        'Hack to handle case where entire line is 0 when Pan_Length(i-1) = 0
        If An(Foil_Data_Count(K) + 1, J - 1) = 0.0# And An(Foil_Data_Count(K) + 1, J) = 0.0# And An(Foil_Data_Count(K) + 1, J + 1) = 0.0# Then
            An(Foil_Data_Count(K) + 1, J - 1) = -1.0#
            An(Foil_Data_Count(K) + 1, J) = 1.0#
        End If
        'Include Kelvin's condition in the equation for the last line
        'This sets the sum of the vorticities for all the panels around the airfoil surface = 0
        ' set the sum of source-vortex strengths equal zero
        An(Foil_Data_Count(K) + 2, Foil_Data_Count(K) + 1) = 1.0#

        ' ********* done with drawing the matrix the next part finds the trailing edge angle

        ' Find the top point in searching for the upper trailing edge angle
        ' The idea of this modification to the upper trailing edge angle of the airfoil
        ' is to compensates for the errors in the calculations.
        I = 2 * Foil_Data_Count(K) - 2
        ' X is measured so that chord fraction t sits at Chord*(t-0.5), as in the transition
        ' search, so 0.48 marks 98% of chord. The loop steps back from the last control point to
        ' the first point at or ahead of it.
        Do While Air_Foil_Profile_X(I, K) / Chord(K) > 0.48
            I = I - 1
        Loop
        N = I
        ' Set the difference between this panel and the trailing edge
        DY = Air_Foil_Profile_X(2 * Foil_Data_Count(K) - 1, K) - Air_Foil_Profile_X(N, K)
        DX = Air_Foil_Profile_Y(N, K) - Air_Foil_Profile_Y(2 * Foil_Data_Count(K) - 1, K)
        ' calculate the top trailing edge angle from this difference
        Upper_Trailing_Edge_Angle(K) = ATAN3(DX, DY)
        TopOpt = -DX / DY
        ' A negative DX means the trailing-edge point lies above point N, and the angle is then
        ' reported as 0.
        If DX < 0.0# Then Upper_Trailing_Edge_Angle(K) = 0.0#

        ' find the lower trailing edge angle - first a panel within 5% of the lower trailing edge is found
        ' The idea of this modification to the upper trailing edge angle of the airfoil
        ' is to compensates for the errors in the calculations.
        I = 2 'start counting from 2
        Do While Air_Foil_Profile_X(I, K) / Chord(K) > 0.48
            I = I + 1
        Loop
        M = I
        ' As above, DY is the x difference and DX the y difference. BottomOpt is the slope from
        ' point M to the lower trailing-edge point 1.
        DY = Air_Foil_Profile_X(1, K) - Air_Foil_Profile_X(M, K)
        DX = Air_Foil_Profile_Y(1, K) - Air_Foil_Profile_Y(M, K)
        Lower_Trailing_Edge_Angle(K) = ATAN3(DX, DY)
        BottomOpt = DX / DY

        Chord_Extension(K) = 0.0#
        'The following code calculates the lines of interesect for the upper and lower surfaces of
        'cusped trailing edge airfoils.  If this line is in front of the first point, then the distance to this
        'point is used as the chord extension - this makes the CP =0 at the trailing edge point, but allows it to
        'go negative at other points - otherwise, the airfoil
        'surface in its present form is too curved and the pressure gradients are solved incorrectly.  The idea
        'is to make the airfoil surface a straight line from the last panel to the extension of the chord, using
        '        so the Re calc correspondes most closely to the distance where the transition to
        '        separation is expected to occur.'
        If Air_Foil_Profile_Y(1, K) < Air_Foil_Profile_Y(2 * Foil_Data_Count(K) - 1, K) Then
            ' XCO is the same variable as Xco, since VB names ignore case. It is the x where
            ' y_N+TopOpt*(x-x_N) equals y_M+BottomOpt*(x-x_M).
            XCO = (Air_Foil_Profile_Y(M, K) - Air_Foil_Profile_Y(N, K) + Air_Foil_Profile_X(N, K) * TopOpt - Air_Foil_Profile_X(M, K) * BottomOpt) / (TopOpt - BottomOpt)
            ' Stored as a fraction of chord: lines meeting at X = 0.52*Chord with point 1 at
            ' 0.5*Chord give 0.02.
            If XCO > Air_Foil_Profile_X(1, K) Then Chord_Extension(K) = (XCO - Air_Foil_Profile_X(1, K)) / Chord(K)
        End If

        Exit Sub

HandleError:  ' Error handler.
        SaveAllParametersOnError("Matrix_Setup")
		Exit Sub

    End Sub

End Class
