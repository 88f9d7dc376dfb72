' Computes two-dimensional airfoil lift, quarter-chord moment, pressure, drag and boundary-layer
' results for each angle-of-attack index K and foil index L. Inviscid solves for panel
' circulation; Velocity_Pressure turns it into surface velocity and pressure, which Inviscid_Lift
' and Inviscid_Pitch integrate. Viscous then reuses those velocities to march a boundary layer
' from the stagnation point along each surface, adding drag and wake corrections.
' Calculated_Zero_Lift and Aerodynamic_Center then interpolate across the table of angles. All
' routines share form-level arrays such as RHS, Ga, Spline_X, Spline_Y and Velocity, so Inviscid
' must run before Viscous for the same indices, and each spline user reloads the spline arrays
' first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


#Region "****** 2-D ROUTINES ******"



    '-------------------------------------------------------------------------------------------------
    'INVISCID ROUTINES
    '-------------------------------------------------------------------------------------------------


    Private Sub Inviscid(ByRef J As Integer, ByRef K As Integer)

        'This subroutine calculates the pressue distribution for the incoming velocity
        '(Free_Stream) at angle of attack (Alpha(J)) for a 2-D airfoil configuration.

        On Error GoTo ErrorHandler

        ' Error_Flag is filled by LUDecomposition, and a value of 1 abandons the solve for this
        ' angle.
        Dim I, Error_Flag As Integer

        ' The right-hand side of each of the N-1 panel rows is the sine of the panel angle minus
        ' the angle of attack.
        For I = 1 To Foil_Data_Count(K) - 1
            RHS(I) = Math.Sin(Theta(I, K) - Alpha(J, K))
        Next I

        ' Three zero rows bring the system to N+2 unknowns, matching the size given to
        ' LUDecomposition, whose solution is read back from Ga.
        RHS(Foil_Data_Count(K)) = 0
        RHS(Foil_Data_Count(K) + 1) = 0
        RHS(Foil_Data_Count(K) + 2) = 0

        LUDecomposition(Foil_Data_Count(K) + 2, Error_Flag)
        If Error_Flag = 1 Then
            MsgBox("There is an error in the LUDecomposition routine." & vbCrLf & "  No solution is possible.")
            ErrorFlag = True
            ' Setting Foil_Data_Count to zero, together with the shared ErrorFlag, marks the foil
            ' as having no usable data.
            Foil_Data_Count(K) = 0
            Exit Sub
        End If

        ' Only the first N unknowns are kept as node circulations; the two extra unknowns are
        ' discarded.
        For I = 1 To Foil_Data_Count(K)
            Gamma(I, J, K) = Ga(I)
        Next I

        ' This must run before the lift and moment integrals because both read the Velocity array
        ' it fills.
        Call Velocity_Pressure(J, K)

        Lift_Coef(J, K) = Inviscid_Lift(J, K)

        ' The moment reference point (0.25, 0) is given in chords, so this is the quarter-chord
        ' moment.
        Pitch_Mom_25(J, K) = Inviscid_Pitch(J, K, 0.25, 0)

        Exit Sub

ErrorHandler:
        SaveAllParametersOnError("Inviscid")

    End Sub

    Private Sub Viscous(ByRef K As Integer, ByRef L As Integer)

        'This subroutine calculates the upper and lower viscous separation locations and
        'transition locations for a 2-D inviscid pressure distribution.

        On Error GoTo ErrorHandler
        ' ErrorFlag is cleared so that only failures from this call's two boundary-layer passes
        ' are seen below.
        ErrorFlag = False

        Dim Upper_Section_Wake_Length, Lower_Section_Wake_Length, Upper_Section_Drag_Coef, Slope_Upper, Slope_Lower As Double
        Dim LowloY, Alow, Aup, XCU, YCU, XCL, YCL As Double
        Dim LowSepAdd2, UppSepAdd2 As Double

        Dim I, ENDLower, StartUpper As Integer

        Dim Separation_Start, Upper_Transition_Start, Separation_End As Double
        Upper_Section_Wake_Length = 0
        Lower_Section_Wake_Length = 0
        LowSepAdd2 = 0
        UppSepAdd2 = 0

        ' The surface is spline-fitted as velocity against arc length over all 2N-1 interleaved
        ' points that Velocity_Pressure produced.
        For I = 1 To 2 * Foil_Data_Count(L) - 1
            Spline_Y(I) = Velocity(I, K, L)
            Spline_X(I) = Airfoil_Surface(I, L)
            BL_Thickness(I) = 0
        Next I

        ' The end slopes come from the first two and last two points and clamp the spline at both
        ' ends.
        Slope_Upper = (Spline_Y(2) - Spline_Y(1)) / (Spline_X(2) _
                                                          - Spline_X(1))
        Slope_Lower = (Spline_Y(2 * Foil_Data_Count(L) - 1) _
            - Spline_Y(2 * Foil_Data_Count(L) - 2)) _
                                                          / (Spline_X(2 * Foil_Data_Count(L) - 1) - Spline_X(2 * Foil_Data_Count(L) - 2))
        Clamped_Spline_Coefficients(2 * Foil_Data_Count(L) - 1, Slope_Upper, Slope_Lower)

        ' Scanning back from the last point stops at the first non-positive velocity, so
        ' StartUpper becomes the first point of the positive-velocity run and the stagnation point
        ' lies just before it.
        I = 2 * Foil_Data_Count(L) - 1
        Do While Spline_Y(I) > 0
            I = I - 1
        Loop

        StartUpper = I + 1
        ENDLower = StartUpper
        ' If either bracketing point is within 1e-8 of zero it is taken as the stagnation point;
        ' otherwise bisection on the spline narrows the bracket, e.g. Alow 0.10 and Aup 0.12 give
        ' a first trial of 0.11.
        If Math.Abs(Spline_Y(StartUpper - 1)) < 0.00000001 Then
            StartUpper = StartUpper - 1
            Spline_Y(StartUpper) = 0
            Separation_Start = Spline_X(StartUpper)
        ElseIf Math.Abs(Spline_Y(StartUpper)) < 0.00000001 Then
            Spline_Y(StartUpper) = 0
            Separation_Start = Spline_X(StartUpper)
            ENDLower = StartUpper + 1
        Else
            Aup = Spline_X(StartUpper)
            Alow = Spline_X(StartUpper - 1)
            For I = 2 To 500
                Separation_Start = (Aup + Alow) / 2
                LowloY = Spline_Fit(2 * Foil_Data_Count(L) - 1, Separation_Start)
                If LowloY > 0.00000001 Then
                    Aup = Separation_Start
                ElseIf LowloY < -0.00000001 Then
                    Alow = Separation_Start
                Else
                    Exit For
                End If
            Next I
        End If

        ' The upper pass runs from ENDLower to the last point; both lengths start at the last arc
        ' length and are read back afterward as the transition and separation positions.
        I = 2 * Foil_Data_Count(L) - 1
        Upper_Transition_Start = Spline_X(I)
        Separation_End = Spline_X(I)
        Call Boundary_Layer_Thickness(K, L, ENDLower, I, Separation_Start, Upper_Section_Drag_Coef, Upper_Transition_Start, Separation_End, Upper_LaminarTurbulent_Transition_Length(L))

        If ErrorFlag = False Then
            Drag_Coef(K, L) = Upper_Section_Drag_Coef
            Upper_Separation_Length(K, L) = Separation_End
            Upper_Transition_Length(K, L) = Upper_Transition_Start
            ' After copying, thickness is made non-decreasing toward the last point, e.g. 0.002
            ' followed by 0.0015 becomes 0.002 followed by 0.002.
            For I = StartUpper To 2 * Foil_Data_Count(L) - 1
                Boundary_Thickness(I, K, L) = BL_Thickness(I)
            Next I
            For I = StartUpper + 1 To 2 * Foil_Data_Count(L) - 1
                If Boundary_Thickness(I, K, L) < Boundary_Thickness(I - 1, K, L) Then Boundary_Thickness(I, K, L) = Boundary_Thickness(I - 1, K, L)
            Next I

            'This Do Loop is for the Upper Surface Wake Condition for Potential Flow Calculations
            If Separation_End < Spline_X(2 * Foil_Data_Count(L) - 1) Then
                'Find upper cord length location of the end of the boundary layer.
                I = 2 * Foil_Data_Count(L) - 1
                ' This walks back to the last point at or before the separation position, so the
                ' point at I+1 lies past it.
                Do While Spline_X(I) > Separation_End
                    I = I - 1
                Loop
                ' Separation x and y are interpolated along the panel by arc-length fraction and
                ' measured from the last profile point.
                XCU = Air_Foil_Profile_X(2 * Foil_Data_Count(L) - 1, L) _
                      - (Air_Foil_Profile_X(I, L) - (Air_Foil_Profile_X(I, L) - Air_Foil_Profile_X(I + 1, L)) _
                      * (Airfoil_Surface(I, L) - Separation_End) / (Airfoil_Surface(I, L) _
                      - Airfoil_Surface(I + 1, L)))
                YCU = Air_Foil_Profile_Y(I, L) - (Air_Foil_Profile_Y(I, L) - Air_Foil_Profile_Y(I + 1, L)) _
                      * (Airfoil_Surface(I, L) - Separation_End) / (Airfoil_Surface(I, L) _
                      - Airfoil_Surface(I + 1, L)) - Air_Foil_Profile_Y(2 * Foil_Data_Count(L) - 1, L)
                ' The straight-line distance from separation to the last point is capped at one
                ' chord.
                XCU = (XCU ^ 2 + YCU ^ 2) ^ 0.5
                If XCU > Chord(L) Then XCU = Chord(L)
                ' The lift change is -2π times (Alpha plus the upper trailing-edge angle) times
                ' the separated fraction, e.g. 0.1 rad and 0.2 chord give about -0.126; positive
                ' values are clipped so this term can only lower lift.
                Upper_Section_Wake_Length = -2 * Pi * (Alpha(K, L) + Upper_Trailing_Edge_Angle(L)) * XCU / Chord(L)
                If Upper_Section_Wake_Length > 0 Then Upper_Section_Wake_Length = 0
                ' The moment increment is 0.0275 times the upper lift change.
                LowSepAdd2 = 0.0275 * Upper_Section_Wake_Length
            End If
        End If

        ' The lower pass runs from the point before StartUpper down to index 1 and reuses the same
        ' output variables.
        ENDLower = StartUpper - 1
        I = 1
        Upper_Transition_Start = Spline_X(I)
        Separation_End = Spline_X(I)
        Call Boundary_Layer_Thickness(K, L, ENDLower, I, Separation_Start, Upper_Section_Drag_Coef, Upper_Transition_Start, Separation_End, Lower_LaminarTurbulent_Transition_Length(L))

        If ErrorFlag = False Then
            ' Total drag is the stored upper drag plus this lower drag, divided by chord.
            Drag_Coef(K, L) = (Upper_Section_Drag_Coef + Drag_Coef(K, L)) / Chord(L)
            Lower_Separation_Length(K, L) = Separation_End
            Lower_Transition_Length(K, L) = Upper_Transition_Start
            For I = StartUpper - 1 To 1 Step -1
                Boundary_Thickness(I, K, L) = BL_Thickness(I)
            Next I
            ' Lower thickness is made non-decreasing toward index 1, mirroring the upper pass.
            For I = StartUpper - 2 To 1 Step -1
                If Boundary_Thickness(I, K, L) < Boundary_Thickness(I + 1, K, L) Then Boundary_Thickness(I, K, L) = Boundary_Thickness(I + 1, K, L)
            Next I

            'This Do Loop is for the Lower Surface Wake Condition for Potential Flow Calculations
            If Separation_End > Airfoil_Surface(1, L) Then
                'Find lower cord length location of the end of the boundary layer.
                I = 2
                ' Here the search runs forward to the first point at or past separation, so the
                ' interpolation uses I-1 and I.
                Do While Airfoil_Surface(I, L) < Separation_End
                    I = I + 1
                Loop
                XCL = (Air_Foil_Profile_X(I, L) - (Air_Foil_Profile_X(I, L) - Air_Foil_Profile_X(I - 1, L)) _
                      * (Airfoil_Surface(I, L) - Separation_End) / (Airfoil_Surface(I, L) _
                      - Airfoil_Surface(I - 1, L)) - Air_Foil_Profile_X(1, L))
                YCL = Air_Foil_Profile_Y(1, L) - (Air_Foil_Profile_Y(I, L) - (Air_Foil_Profile_Y(I, L) _
                      - Air_Foil_Profile_Y(I - 1, L)) * (Airfoil_Surface(I, L) - Separation_End) _
                      / (Airfoil_Surface(I, L) - Airfoil_Surface(I - 1, L)))
                XCL = (XCL ^ 2 + YCL ^ 2) ^ 0.5
                If XCL > Chord(L) Then XCL = Chord(L)
                ' Angles of π or more have 2π added inside the difference, and the result is
                ' clipped to non-negative, so lower separation can only raise lift.
                If Lower_Trailing_Edge_Angle(L) < Pi Then
                    Lower_Section_Wake_Length = -2 * Pi * ((Alpha(K, L) - Lower_Trailing_Edge_Angle(L)) * XCL / Chord(L))
                Else
                    Lower_Section_Wake_Length = -2 * Pi * ((Alpha(K, L) - Lower_Trailing_Edge_Angle(L) + 2 * Pi) * XCL / Chord(L))
                End If
                If Lower_Section_Wake_Length < 0 Then Lower_Section_Wake_Length = 0
                UppSepAdd2 = 0.0275 * Lower_Section_Wake_Length
            End If
            ' Both wake terms adjust the inviscid lift and both 0.0275 increments adjust the
            ' moment, but only when both passes succeeded.
            Lift_Coef(K, L) = Lift_Coef(K, L) + Upper_Section_Wake_Length + Lower_Section_Wake_Length
            Pitch_Mom_25(K, L) = Pitch_Mom_25(K, L) + LowSepAdd2 + UppSepAdd2
        End If

        ' A failure in either pass zeros lift, moment and thickness for this angle, and then
        ' ErrorFlag is cleared before returning.
        If ErrorFlag = True Then
            Lift_Coef(K, L) = 0
            Pitch_Mom_25(K, L) = 0
            For I = 1 To 2 * Foil_Data_Count(L) - 1
                Boundary_Thickness(I, K, L) = 0
            Next I
            ErrorFlag = False
        End If

        Exit Sub

ErrorHandler:
        SaveAllParametersOnError("Viscous")

    End Sub

    Public Sub Velocity_Pressure(ByRef K As Integer, ByRef L As Integer)

        'This subroutine calculates the pressure coeffiecient (Press_Coef(I, K, L)) of the NACA
        'four-digit and six-series foils from the circulation distribution (Gamma(I, J)).

        On Error GoTo ErrorHandler

        Dim Conversion_Index, I, J As Integer
        Dim Slope_Upper, Slope_Lower As Double

        ' Each control-point velocity is the sum of CT1 and CT2 times the circulation at the
        ' panel's two nodes, plus cos(Theta minus Alpha), all scaled by the free-stream speed.
        For I = 1 To Foil_Data_Count(L) - 1
            Spline_Y(I) = 0
            For J = 1 To Foil_Data_Count(L) - 1
                Spline_Y(I) = Spline_Y(I) + (CT1(I, J) * Gamma(J, K, L) _
                                        + CT2(I, J) * Gamma(J + 1, K, L))
            Next J
            Spline_Y(I) = Spline_Y(I) + Math.Cos(Theta(I, L) - Alpha(K, L))
            Spline_Y(I) = Spline_Y(I) * Free_Stream(K, L)
            Spline_X(I) = Control_Length(I, L)
        Next I

        ' The end slopes clamp the spline, which is fitted against control-point arc length.
        Slope_Upper = (Spline_Y(2) - Spline_Y(1)) / (Spline_X(2) _
                                                   - Spline_X(1))
        Slope_Lower = (Spline_Y(Foil_Data_Count(L) - 1) _
                        - Spline_Y(Foil_Data_Count(L) - 2)) _
                                      / (Spline_X(Foil_Data_Count(L) - 1) - Spline_X(Foil_Data_Count(L) - 2))
        Clamped_Spline_Coefficients(Foil_Data_Count(L) - 1, _
                                        Slope_Upper, Slope_Lower)

        ' Even indices receive control-point values and odd indices receive spline values at
        ' Airfoil_Surface; with N=4 the loop fills indices 2 to 7, and index 7 is then overwritten
        ' below.
        Conversion_Index = 2
        For I = 1 To Foil_Data_Count(L) - 1
            Velocity(Conversion_Index, K, L) = Spline_Y(I)
            Conversion_Index = Conversion_Index + 1
            Velocity(Conversion_Index, K, L) = _
                Spline_Fit(Foil_Data_Count(L) - 1, _
                Airfoil_Surface(Conversion_Index, L))
            Conversion_Index = Conversion_Index + 1
        Next I

        ' The first surface point is filled by straight-line extrapolation through the first two
        ' control points.
        Velocity(1, K, L) = Spline_Y(1) - (Spline_X(1) _
                               - Airfoil_Surface(1, L)) * (Spline_Y(2) _
                               - Spline_Y(1)) / (Spline_X(2) - Spline_X(1))
        ' The last surface point is likewise extrapolated through the last two control points.
        Velocity(2 * Foil_Data_Count(L) - 1, K, L) = Spline_Y(Foil_Data_Count(L) - 1) _
                                         - (Spline_X(Foil_Data_Count(L) - 1) - Airfoil_Surface(2 * Foil_Data_Count(L) - 1, L)) _
                               * (Spline_Y(Foil_Data_Count(L) - 2) _
                               - Spline_Y(Foil_Data_Count(L) - 1)) / (Spline_X(Foil_Data_Count(L) - 2) - Spline_X(Foil_Data_Count(L) - 1))

        ' Cp is 1 minus the squared speed ratio, e.g. a velocity 1.2 times free stream gives Cp =
        ' -0.44.
        For I = 1 To 2 * Foil_Data_Count(L) - 1
            Press_Coef(I, K, L) = 1 - (Velocity(I, K, L) _
                                        / Free_Stream(K, L)) ^ 2
        Next I

        Exit Sub

ErrorHandler:
        SaveAllParametersOnError("Velocity_Pressure")

    End Sub

    Private Function Inviscid_Lift(ByRef K As Integer, ByRef L As Integer) As Double

        'This subroutine numerically integrates the lift from the inviscid pressure
        'distribution.

        On Error GoTo ErrorHandler

        Dim Conversion_Index, I As Integer
        Dim P, DXT As Double

        ' Lift is a sum of pressure times each panel's extent along the free-stream direction,
        ' using the pressure recomputed at even Velocity indices (control points), which is why
        ' the index steps by 2.
        Inviscid_Lift = 0
        Conversion_Index = 2
        For I = 1 To Foil_Data_Count(L) - 1
            P = 1 - (Velocity(Conversion_Index, K, L) / Free_Stream(K, L)) ^ 2
            ' Rotating by Alpha projects each panel node onto the free-stream axis.
            Dim AXU = Air_Foil_Data_X(I, L) * Math.Cos(Alpha(K, L)) _
                  + Air_Foil_Data_Y(I, L) * Math.Sin(Alpha(K, L))
            Dim AXL = Air_Foil_Data_X(I + 1, L) _
                  * Math.Cos(Alpha(K, L)) + Air_Foil_Data_Y(I + 1, L) * Math.Sin(Alpha(K, L))
            DXT = AXU - AXL
            Inviscid_Lift = Inviscid_Lift + P * DXT
            Conversion_Index = Conversion_Index + 2
        Next I

        ' The sum is divided by chord to give a coefficient.
        Inviscid_Lift = Inviscid_Lift / Chord(L)

        Exit Function

ErrorHandler:
        SaveAllParametersOnError("Inviscid_Lift")

    End Function

    Private Function Inviscid_Pitch(ByRef K As Integer, ByRef L As Integer, _
                                     ByRef X_Point As Double, ByRef Y_Point As Double) As Double
        'This subroutine numerically integrates the pitch moment about a point from the
        'inviscid pressure distribution.

        On Error GoTo ErrorHandler

        Dim Conversion_Index, I As Integer
        Dim XT, YT, P, D_X, D_Y As Double

        '********************define the DATUM POINT in CHORDs.******************
        XT = (X_Point - 0.5) * Chord(L)
        ' Reference coordinates are centred on mid-chord, so an X_Point of 0.25 with chord 1 gives
        ' XT = -0.25.
        YT = Y_Point * Chord(L)
        Inviscid_Pitch = 0
        Conversion_Index = 2
        For I = 1 To Foil_Data_Count(L) - 1
            P = 1 - (Velocity(Conversion_Index, K, L) / Free_Stream(K, L)) ^ 2
            D_X = Air_Foil_Data_X(I, L) - Air_Foil_Data_X(I + 1, L)
            D_Y = Air_Foil_Data_Y(I, L) - Air_Foil_Data_Y(I + 1, L)
            ' Each panel adds minus its pressure times the dot product of the arm from the
            ' reference point to the control point with the panel's node-to-node vector.
            Inviscid_Pitch = Inviscid_Pitch - P * ( _
                 (Control_X(I, L) - XT) * D_X _
              + (Control_Y(I, L) - YT) * D_Y)
            Conversion_Index = Conversion_Index + 2
        Next I

        ' Dividing by chord squared turns the moment into a coefficient.
        Inviscid_Pitch = Inviscid_Pitch / Chord(L) ^ 2

        Exit Function

ErrorHandler:
        SaveAllParametersOnError("Inviscid_Pitch")

    End Function

#End Region


    '-------------------------------------------------------------------------------------------------
    'MISCELLANEOUS ROUTINES
    '-------------------------------------------------------------------------------------------------
    Private Sub Calculated_Zero_Lift(ByRef L As Integer)

        'This subrotine calculates the angle of zero lift and the moment at this angle.

        On Error GoTo ErrorHandler

        Dim Pitch_Cambered_Plate, Pitch_Uncambered_Plate As Double
        Dim I As Integer
        I = 0
        ' If the first angle already has positive lift, the bracket is indices 0 and 1 and the
        ' zero crossing is extrapolated.
        If Lift_Coef(I, L) > 0 Then
            I = 1
        Else
            Do While Lift_Coef(I, L) <= 0 And I < Num_Alpha
                I = I + 1
                If I = Num_Alpha And Lift_Coef(I, L) <= 0 Then
                    MsgBox("There is a error in the calculations." & vbCrLf & _
                           "The calculation of angle of zero lift is not possible.")
                    Exit Sub
                End If
            Loop
        End If
        ' Linear interpolation, e.g. Alpha -0.05 with CL -0.1 and Alpha 0 with CL 0.3, gives -0.05
        ' + 0.1*0.05/0.4 = -0.0375.
        Zero_Lift(L) = Alpha(I - 1, L) - Lift_Coef(I - 1, L) * _
        (Alpha(I, L) - Alpha(I - 1, L)) _
        / (Lift_Coef(I, L) - Lift_Coef(I - 1, L))
        Pitch_Cambered_Plate = Inviscid_Pitch(I - 1, L, 0.25, 0)
        Pitch_Uncambered_Plate = Inviscid_Pitch(I, L, 0.25, 0)
        ' The zero-lift moment uses the same interpolation fraction between the two bracketing
        ' quarter-chord moments.
        Pitch_Mom_0(L) = Pitch_Cambered_Plate + (Pitch_Uncambered_Plate _
                   - Pitch_Cambered_Plate) * (Zero_Lift(L) - Alpha(I - 1, L)) _
                        / (Alpha(I, L) - Alpha(I - 1, L))
        ' The result is divided by Degree only after both interpolations, which use Alpha's own
        ' units.
        Zero_Lift(L) = Zero_Lift(L) / Degree

        Exit Sub
ErrorHandler:
        SaveAllParametersOnError("Calculated_Zero_Lift")

    End Sub

    Private Sub Aerodynamic_Center(ByRef K As Integer)

        'This subrotine calculates the Cm0 point by applying inviscid moment calculations
        'to the inviscid velocity (Velocity) and pressure (Press_Coef) distributions.

        Dim I As Integer
        Dim Lift_Au, Lift_Ac, Pitch_Ac, RESLOU, Test_Pitch As Double
        Dim Iteration As Integer

        ' The first index without negative lift is used only by the Mach scaling at the end.
        I = 1
        Do While Lift_Coef(I, K) < 0 And I < Num_Alpha
            I = I + 1
        Loop
        Cm0_Y(K) = 0
        Cm0_X(K) = 0.25
        Lift_Au = Inviscid_Lift(Num_Alpha, K)
        ' Starting from (0.25, 0), the search uses the last angle's distribution and moves the
        ' point until its moment equals Pitch_Mom_0.
        Pitch_Ac = Inviscid_Pitch(Num_Alpha, K, Cm0_X(K), Cm0_Y(K))
        If Lift_Au > 0 Then
            Iteration = 0
            RESLOU = 1
            Do While RESLOU > 1.0E-20 And Iteration < 20
                ' The x shift is the moment error divided by lift, a Newton-style step.
                Cm0_X(K) = Cm0_X(K) + (Pitch_Mom_0(K) _
                    - Pitch_Ac) / Lift_Au
                ' Moments at y plus and minus 0.5 chord give a secant step for the y coordinate.
                Lift_Ac = Inviscid_Pitch(Num_Alpha, K, Cm0_X(K), Cm0_Y(K) _
                    + 0.5)
                Test_Pitch = Inviscid_Pitch(Num_Alpha, K, Cm0_X(K), _
                                            Cm0_Y(K) - 0.5)
                Cm0_Y(K) = Cm0_Y(K) + 0.5 - (Lift_Ac - Pitch_Mom_0(K)) _
                    / (Lift_Ac - Test_Pitch)
                Pitch_Ac = Inviscid_Pitch(Num_Alpha, K, Cm0_X(K), Cm0_Y(K))
                RESLOU = Math.Abs(Pitch_Ac - Pitch_Mom_0(K))
                Iteration = Iteration + 1
                ' A point outside x 0.1 to 0.8 or y -0.2 to 0.2 is reset to the quarter chord, and
                ' setting Iteration to 200 ends the loop.
                If Cm0_X(K) < 0.1 Or Cm0_X(K) > 0.8 Or Cm0_Y(K) < -0.2 Or Cm0_Y(K) > 0.2 Then
                    MsgBox("The calculated location of the Aerodynamic Center is suspect" & vbCrLf _
                        & "because it is outside of its expected range.  The location" & vbCrLf _
                        & "displayed on the header line is not the true Aerodynamic Center.")
                    Cm0_X(K) = 0.25
                    Cm0_Y(K) = 0
                    Iteration = 200
                End If
            Loop
        Else
            MsgBox("Calculation of the Aerodynamic Center has been bypassed." _
                     & vbCrLf & "There has to be data both above and below the Angle of" _
                     & vbCrLf & "Zero Lift.  The location displayed on the header line is" _
                     & vbCrLf & "not the true Aerodynamic Center.")
        End If
        If (Not Critical_Mach_Flag(I, K)) And mnuKarmanTsien.Checked And mnuViscous.Checked Then
            ' The speed of sound comes from 2403.0835 times Rankine temperature, where temperature
            ' falls by 0.00356616 degrees per unit of MSL from 59 °F.
            Mach = Free_Stream(I, K) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5
            ' The zero-lift moment is divided by the square root of 1 minus Mach squared.
            Pitch_Mom_0(K) = Pitch_Mom_0(K) / (1 - Mach ^ 2) ^ 0.5
        End If
    End Sub

End Class
