' Computes boundary-layer growth along one airfoil surface from a splined velocity distribution,
' builds and evaluates cubic splines, and interpolates stored per-angle results.
' Boundary_Layer_Thickness marches a momentum and d3 thickness solution between two spline points,
' calling Spline_Fit for the local velocity and H12_Shape_Factor then Shape_Factors at every step,
' and writes BL_Thickness, transition, attachment and drag results. The spline routines share the
' form-level Spline_X, Spline_Y and Spline_Coef arrays, so one of the two coefficient routines
' must fill Spline_Coef for the current points before Spline_Fit is called. Interpolate_1 reads
' the per-angle result tables by name for the current A_O_A. Failures are reported through
' ErrorFlag, message boxes or SaveAllParametersOnError.
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Management

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marches from spline point First to Last, integrating the momentum thickness Last_D2 and the
    ''' thickness Last_d3 by explicit steps. It stores Last_D2 at each spline point in BL_Thickness
    ''' and returns Transition_Length (written only if transition is found), Attached_Length and
    ''' Surface_Drag through its ByRef arguments. Length is the position the first interval is
    ''' measured from. An H12 below 1 or a negative thickness restarts the whole march with a finer
    ''' step.
    ''' </summary>
    Private Sub Boundary_Layer_Thickness(ByRef K As Integer, ByRef L As Integer, ByRef First As Integer, ByRef Last As Integer, ByRef Length As Double, ByRef Surface_Drag As Double, ByRef Transition_Length As Double, ByRef Attached_Length As Double, ByRef LaminarTurbulent_Transition_Length As Double)
        'This subroutine calculates the boundary layer thickness for either surface

        On Error GoTo L7
        Dim Delta_S As Double
        Dim Delta_Vs As Double
        Dim Current_Vs As Double
        Dim Last_Vs As Double
        Dim Last_H12 As Double
        Dim Next_H12 As Double
        Dim Current_D2 As Double
        Dim Last_D2 As Double
        Dim Next_D2 As Double
        Dim Last_d3 As Double
        Dim Next_d3 As Double
        Dim Current_H12 As Double
        Dim Last_Rey_d2 As Double
        Dim Current_Rey_d2 As Double
        Dim Current_V As Double
        Dim Next_V As Double
        Dim Last_dV_dS As Double
        Dim Current_dV_dS As Double
        Dim Current_d2_Prime As Double
        Dim Current_d3_Prime As Double
        Dim Number_Steps As Integer
        Dim Step_Factor As Integer
        Dim Laminar As Boolean
        Dim Turbulent As Boolean
        Dim Back_Up_Index As Integer
        Dim Index2 As Integer
        Dim Current_Index As Integer

        ' Number_Steps divides the local momentum thickness to give the base step; every restart
        ' through Start adds one, and after 16 restarts the If below is skipped and control falls
        ' into the error report at L7.
        Number_Steps = 1
        ' Back_Up_Index caps how often a step may be halved and retried: 4 while laminar, raised
        ' to 8 after transition.
        Back_Up_Index = 4
        ' Step_Factor is the index direction, +1 when Last lies more than one point above First
        ' and -1 otherwise; it also signs Delta_S so positions move the same way as the indices.
        If Last - First > 1 Then
            Step_Factor = 1
        Else
            Step_Factor = -1
        End If
Start:
        If Number_Steps <= 16 Then
            Laminar = True
            Turbulent = False
            ' The first interval runs from Length to the first spline point, and Current_dV_dS
            ' treats the velocity as rising linearly from zero over that interval.
            Delta_S = Spline_X(First) - Length
            Current_Vs = Spline_X(First)
            Current_V = Spline_Y(First)
            Current_dV_dS = Spline_Y(First) / Delta_S
            Index2 = First
            ' Starting momentum thickness is 0.29004 times the square root of Chord * Free_Stream
            ' * |Delta_S| / (Reynolds * |V|). Example: Chord 1, Free_Stream 1, |Delta_S| 0.01,
            ' Reynolds 1e6 and |V| 1 give sqrt(1e-8) = 1e-4, so Last_D2 = 2.9004e-5 and Last_d3 is
            ' about 4.6986e-5.
            Last_D2 = 0.29004 * Chord(L) * (Free_Stream(K, L) * Abs(Delta_S) / (Reynolds(K, L) * Abs(Current_V) * Chord(L))) ^ 0.5
            Last_d3 = 1.61998 * Last_D2
            ' Current_H12 holds the ratio Last_d3 / Last_D2; it is passed as the H32 argument of
            ' H12_Shape_Factor and Shape_Factors, while the H12 value they use comes back in
            ' Last_H12.
            Current_H12 = 1.61998
            BL_Thickness(First) = Last_D2
            ' Reynolds number on the momentum thickness, recomputed after every step; it feeds
            ' both the transition test and Shape_Factors.
            Last_Rey_d2 = Rho * Abs(Current_V) * Last_D2 / Viscosity
            ' Each pass advances Index2 by one spline point and stores its thickness once the
            ' march lands exactly on Spline_X(Index2).
            Do While Index2 <> Last
                Index2 = Index2 + Step_Factor
                ' The base step shrinks with the current momentum thickness and with the restart
                ' count: Last_D2 = 1e-4 and Number_Steps = 2 give steps of 5e-5 in the Step_Factor
                ' direction.
                Delta_S = Step_Factor * (Last_D2 / Number_Steps)
                Current_Index = 0
                ' Full steps are taken until the next spline point is no more than one step away;
                ' the remainder is covered at Last_Step.
                Do While Abs(Current_Vs - Spline_X(Index2)) > Abs(Delta_S)
                    ' Snapshot of the state before the step; these copies are restored whenever a
                    ' step is halved and retried.
                    Next_D2 = Last_D2
                    Next_d3 = Last_d3
                    Next_H12 = Current_H12
                    Current_Rey_d2 = Last_Rey_d2
                    Next_V = Current_V
                    Last_dV_dS = Current_dV_dS
                    Last_Vs = Current_Vs
                    Do
                        Current_Vs = Current_Vs + Delta_S
                        ' Local velocity comes from the spline over 2 * Foil_Data_Count(L) - 1
                        ' points, so Spline_Coef must already match Spline_X and Spline_Y; the
                        ' gradient is a one-sided difference over this step.
                        Current_V = Spline_Fit(2 * Foil_Data_Count(L) - 1, Current_Vs)
                        Current_dV_dS = (Current_V - Next_V) / Delta_S
                        H12_Shape_Factor(Laminar, Last_D2, Last_d3, Current_H12, Last_H12)
                        ' Restarting when H12 drops below 1 keeps (H12 - 1) from going negative
                        ' before it is raised to fractional powers in Shape_Factors.
                        If Last_H12 < 1 Then
                            Number_Steps = Number_Steps + 1
                            GoTo Start
                        End If
                        Shape_Factors(Laminar, Last_D2, Last_d3, Last_H12, Current_H12, Last_Rey_d2, Current_V, Current_dV_dS, Current_d2_Prime, Current_d3_Prime)
                        ' Explicit Euler update: each thickness grows by its derivative times the
                        ' unsigned step length, then the ratio and Reynolds number are recomputed
                        ' from the new thicknesses.
                        Last_D2 = Last_D2 + Current_d2_Prime * Abs(Delta_S)
                        Last_d3 = Last_d3 + Current_d3_Prime * Abs(Delta_S)
                        Current_H12 = Last_d3 / Last_D2
                        Last_Rey_d2 = Rho * Abs(Current_V) * Last_D2 / Viscosity
                        ' A negative momentum thickness means the step was too coarse, so the
                        ' whole march restarts from First with Number_Steps one higher.
                        If Last_D2 < 0 Then
                            Number_Steps = Number_Steps + 1
                            GoTo Start
                        End If
                        If Laminar = True Then
                            ' Transition is flagged when the ratio falls below 1.51509, when
                            ' ln(Rey_d2) reaches 18.4 * ratio - 21.74 - 0.36 * Roughness, or when
                            ' the position passes LaminarTurbulent_Transition_Length in the
                            ' marching direction. Example: ratio 1.57 and Roughness 0 give a limit
                            ' of 7.148, so transition starts once Rey_d2 reaches about 1271.
                            If Current_H12 < 1.51509 Or Log(Last_Rey_d2) >= 18.4 * Current_H12 - 21.74 - 0.36 * Roughness Or Step_Factor * (Current_Vs - LaminarTurbulent_Transition_Length) > 0 Then
                                ' Until the back-up limit is used, the step is halved and retried
                                ' from the snapshot, narrowing the transition point to as little
                                ' as a sixteenth of the base step.
                                If Current_Index < Back_Up_Index Then
                                    Delta_S /= 2
                                    Current_Index = Current_Index + 1
                                    Last_D2 = Next_D2
                                    Last_d3 = Next_d3
                                    Current_H12 = Next_H12
                                    Last_Rey_d2 = Current_Rey_d2
                                    Current_V = Next_V
                                    Current_dV_dS = Last_dV_dS
                                    Current_Vs = Last_Vs
                                    Continue Do
                                End If
                                ' Once the halvings are spent, the flow switches to turbulent at
                                ' the current position, the base step is reset from the new
                                ' thickness, and later steps may be halved up to 8 times.
                                Laminar = False
                                Delta_S = Step_Factor * (Last_D2 / Number_Steps)
                                Current_Index = 0
                                Transition_Length = Current_Vs
                                ' Turbulent is set only when the ratio is below 1.51509 at
                                ' transition; it enables the upper bound of 1.58 checked below.
                                If Current_H12 < 1.51509 Then Turbulent = True
                                If Number_Steps < 4 Then Number_Steps = 4
                                Back_Up_Index = 8
                            End If
                            ' Every laminar step ends here, so the turbulent checks below are not
                            ' applied on the step where transition is detected.
                            Exit Do
                        End If
                        ' In turbulent flow a ratio above 1.58 (while Turbulent is set) or below
                        ' 1.46 is first narrowed by halving the step.
                        If (Current_H12 > 1.58 And Turbulent = True) Or Current_H12 < 1.46 Then
                            If Current_Index < Back_Up_Index Then
                                Delta_S /= 2
                                Current_Index = Current_Index + 1
                                Last_D2 = Next_D2
                                Last_d3 = Next_d3
                                Current_H12 = Next_H12
                                Last_Rey_d2 = Current_Rey_d2
                                Current_V = Next_V
                                Current_dV_dS = Last_dV_dS
                                Current_Vs = Last_Vs
                                Continue Do
                            End If
                            ' After the halvings, a high ratio only clears Turbulent and the march
                            ' goes on, while a ratio below 1.46 is treated as separation and jumps
                            ' to On_to_Stage_4.
                            If Current_H12 > 1.58 And Turbulent = True Then Turbulent = False
                            If Current_H12 < 1.46 Then GoTo On_to_Stage_4
                        End If
                        Exit Do
                    Loop
                Loop
Last_Step:
                ' Final partial step from the current position exactly to the spline point, run
                ' through the same laminar, transition and turbulent tests as the full steps.
                Delta_S = Spline_X(Index2) - Current_Vs
                Current_Index = 0
                Next_D2 = Last_D2
                Next_d3 = Last_d3
                Next_H12 = Current_H12
                Current_Rey_d2 = Last_Rey_d2
                Next_V = Current_V
                Last_dV_dS = Current_dV_dS
                Last_Vs = Current_Vs
                Do
                    Current_Vs = Current_Vs + Delta_S
                    Current_V = Spline_Fit(2 * Foil_Data_Count(L) - 1, Current_Vs)
                    Current_dV_dS = (Current_V - Next_V) / Delta_S
                    H12_Shape_Factor(Laminar, Last_D2, Last_d3, Current_H12, Last_H12)
                    If Last_H12 < 1 Then
                        Number_Steps = Number_Steps + 1
                        GoTo Start
                    End If
                    Shape_Factors(Laminar, Last_D2, Last_d3, Last_H12, Current_H12, Last_Rey_d2, Current_V, Current_dV_dS, Current_d2_Prime, Current_d3_Prime)
                    Last_D2 = Last_D2 + Current_d2_Prime * Abs(Delta_S)
                    Last_d3 = Last_d3 + Current_d3_Prime * Abs(Delta_S)
                    Current_H12 = Last_d3 / Last_D2
                    Last_Rey_d2 = Rho * Abs(Current_V) * Last_D2 / Viscosity
                    If Last_D2 < 0 Then
                        Number_Steps = Number_Steps + 1
                        GoTo Start
                    End If
                    If Laminar = True Then
                        If Current_H12 < 1.51509 Or Log(Last_Rey_d2) >= 18.4 * Current_H12 - 21.74 - 0.36 * Roughness Or Step_Factor * (Current_Vs - LaminarTurbulent_Transition_Length) > 0 Then
                            If Current_Index < Back_Up_Index Then
                                Delta_S /= 2
                                Current_Index = Current_Index + 1
                                Last_D2 = Next_D2
                                Last_d3 = Next_d3
                                Current_H12 = Next_H12
                                Last_Rey_d2 = Current_Rey_d2
                                Current_V = Next_V
                                Current_dV_dS = Last_dV_dS
                                Current_Vs = Last_Vs
                                Continue Do
                            End If
                            Laminar = False
                            Delta_S = Step_Factor * (Last_D2 / Number_Steps)
                            Current_Index = 0
                            Transition_Length = Current_Vs
                            If Current_H12 < 1.51509 Then Turbulent = True
                            If Number_Steps < 4 Then Number_Steps = 4
                            Back_Up_Index = 8
                        End If
                        Exit Do
                    End If
                    If (Current_H12 > 1.58 And Turbulent = True) Or Current_H12 < 1.46 Then
                        If Current_Index < Back_Up_Index Then
                            Delta_S /= 2
                            Current_Index = Current_Index + 1
                            Last_D2 = Next_D2
                            Last_d3 = Next_d3
                            Current_H12 = Next_H12
                            Last_Rey_d2 = Current_Rey_d2
                            Current_V = Next_V
                            Current_dV_dS = Last_dV_dS
                            Current_Vs = Last_Vs
                            Continue Do
                        End If
                        If Current_H12 > 1.58 And Turbulent = True Then Turbulent = False
                        If Current_H12 < 1.46 Then GoTo On_to_Stage_4
                    End If
                    Exit Do
                Loop
                ' If that final step was halved, Current_Vs stops short of the point, so the
                ' remaining distance is recomputed and stepped again before BL_Thickness(Index2)
                ' is stored.
                If Current_Vs <> Spline_X(Index2) Then GoTo Last_Step
                BL_Thickness(Index2) = Last_D2
            Loop
            ' Reached only when the flow stays attached up to Last, so Attached_Length is the last
            ' spline position.
            Attached_Length = Current_Vs
            H12_Shape_Factor(Laminar, Last_D2, Last_d3, Current_H12, Last_H12)
            ' H12 for the drag estimate is recomputed from the final thicknesses and capped at
            ' 2.5.
            If Last_H12 > 2.5 Then Last_H12 = 2.5
            ' Drag from the trailing momentum thickness: 2 * BL_Thickness(Last) * (|V_Last| /
            ' Free_Stream)^((5 + H12) / 2). Example: thickness 0.002, velocity ratio 0.9 and H12
            ' 1.5 give exponent 3.25, a factor of about 0.710 and Surface_Drag of about 0.00284.
            Surface_Drag = 2 * BL_Thickness(Last) * ((Abs(Spline_Y(Last)) / Free_Stream(K, L)) ^ ((5 + Last_H12) / 2))
            Exit Sub
' Separation path: the momentum thickness at separation is carried to Last with a fixed ratio of
' 2.803, scaled by the velocity ratio between the separation point and the last point.
On_to_Stage_4:
            Attached_Length = Current_Vs
            Current_H12 = 2.803
            Current_D2 = Last_D2
            Delta_Vs = Abs(Current_V)
            BL_Thickness(Last) = Current_D2 * (Delta_Vs / Abs(Spline_Y(Last))) ^ ((5 + Current_H12) / 2)
            Last_H12 = 2.5
            ' Drag uses H12 fixed at 2.5 and is then multiplied by (V_sep / V_Last)^0.15.
            Surface_Drag = 2 * BL_Thickness(Last) * ((Abs(Spline_Y(Last)) / Free_Stream(K, L)) ^ ((5 + Last_H12) / 2))
            Surface_Drag *= (Delta_Vs / Abs(Spline_Y(Last))) ^ 0.15
            ' If separation happened on the interval ending at Last, every point is already set;
            ' otherwise the points from Index2 up to the one before Last are filled by linear
            ' interpolation.
            If Index2 = Last Then Exit Sub
            ' Delta_S is reused as the slope of thickness per unit of Airfoil_Surface distance
            ' between the last stored point (Index2 - Step_Factor) and Last.
            Delta_S = (BL_Thickness(Last) - BL_Thickness(Index2 - Step_Factor)) / Abs(Airfoil_Surface(Last, L) - Airfoil_Surface(Index2 - Step_Factor, L))
            Do While Index2 <> Last
                BL_Thickness(Index2) = BL_Thickness(Index2 - Step_Factor) + Delta_S * Abs(Airfoil_Surface(Index2, L) - Airfoil_Surface(Index2 - Step_Factor, L))
                Index2 = Index2 + Step_Factor
            Loop
            Exit Sub
        End If
' Reached on a runtime error and also when Number_Steps exceeds 16; SaveAllParametersOnError runs
' only in the first case, when Err.Number is set.
L7:
        ErrorFlag = True
        MsgBox("There is an error in the boundary layer calculations for" & ControlChars.NewLine & "airfoil " & Header(L) & ControlChars.NewLine & " at " & FormatNumber(Alpha(K, L) / Degree, 2) & " degrees angle of attack")
        If Err.Number <> 0 Then
            SaveAllParametersOnError("Boundary_Layer_Thickness")
        End If
    End Sub

    ''' <summary>
    ''' Converts the ratio passed in H32 into H12: one rational formula for turbulent flow or a
    ''' ratio below 1.51509, and two laminar fits split at 1.57258. D2 and d3 are not read.
    ''' </summary>
    Private Sub H12_Shape_Factor(ByRef Laminar As Boolean, ByRef D2 As Double, ByRef d3 As Double, ByRef H32 As Double, ByRef H12 As Double)
        'This subroutine completes the calculation of the H32  Shape Factor

        On Error GoTo L0
        If Laminar = False Or H32 < 1.51509 Then
            ' Example: H32 = 1.5 gives (16.5 + 15) / (72 - 59) = 2.42, and H32 = 1.58 gives about
            ' 1.92.
            H12 = (11 * H32 + 15) / (48 * H32 - 59)
        Else
            If H32 < 1.57258 Then
                ' The square-root term is zero at the lower bound, so H32 = 1.51509 gives H12 =
                ' 4.02922.
                H12 = 4.02922 - (583.60182 - 724.55916 * H32 + 227.1822 * (H32 ^ 2)) * (H32 - 1.51509) ^ 0.5
            Else
                ' Example: H32 = 1.6 gives about 2.372.
                H12 = 79.87084472 - 89.58214201 * H32 + 25.71578574 * (H32 ^ 2)
            End If
        End If
        Exit Sub
L0:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the H12_Shape_Factor subroutine." & ControlChars.NewLine & "Please report all errors to support@wingtools.example")
    End Sub

    ''' <summary>
    ''' Returns d2_Prime and d3_Prime, the rates of change of the two thicknesses along the surface,
    ''' for Boundary_Layer_Thickness to integrate. H12 is the value from H12_Shape_Factor and H32
    ''' the d3 / D2 ratio; the branch choice matches the one there.
    ''' </summary>
    Private Sub Shape_Factors(ByRef Laminar As Boolean, ByRef D2 As Double, ByRef d3 As Double, ByRef H12 As Double, ByRef H32 As Double, ByRef Rey_d2 As Double, ByRef V As Double, ByRef dV_dS As Double, ByRef d2_Prime As Double, ByRef d3_Prime As Double)
        'This subroutine calculates the shape factors for each surface

        On Error GoTo L0
        Dim H32_d2 As Double
        Dim H32_d3 As Double
        Dim Laminar_H32_R_d2 As Double

        If Laminar = False Or H32 < 1.51509 Then
            ' Turbulent closure: both terms depend on (H12 - 1) * Rey_d2 raised to negative
            ' powers, so they shrink as the Reynolds number grows.
            H32_d2 = 0.0457168 * ((H12 - 1) * Rey_d2) ^ (-0.232) * Exp(-1.26 * H12)
            H32_d3 = 0.01 * ((H12 - 1) * Rey_d2) ^ (-1 / 6)
        Else
            If H32 < 1.57258 Then
                ' Laminar closure: the first term is a cubic in H12 below a ratio of 1.57258 and a
                ' quadratic in H32 above it; both terms are then divided by Rey_d2, and the second
                ' doubled.
                Laminar_H32_R_d2 = 2.512588652 - 1.686094798 * H12 + 0.3915405523 * (H12 ^ 2) - 0.03172850655 * (H12 ^ 3)
            Else
                Laminar_H32_R_d2 = 1.372390703 - 4.226252829 * H32 + 2.221687229 * (H32 ^ 2)
            End If
            H32_d3 = 7.853976 - 10.2605515 * H32 + 3.41889805 * (H32 ^ 2)
            H32_d2 = Laminar_H32_R_d2 / Rey_d2
            H32_d3 = 2 * H32_d3 / Rey_d2
        End If
        ' Each rate is a wall term minus a pressure-gradient term: accelerating flow (dV_dS > 0)
        ' slows growth and decelerating flow speeds it, scaled by (2 + H12) for D2 and by 3 for
        ' d3.
        d2_Prime = H32_d2 - (2 + H12) * dV_dS * D2 / Abs(V)
        d3_Prime = H32_d3 - 3 * dV_dS * d3 / Abs(V)
        Exit Sub
L0:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Shape_Factors subroutine." & ControlChars.NewLine & "Please report all errors to support@wingtools.example")
    End Sub

    ''' <summary>
    ''' Fills Spline_Coef(1..N) with the second derivatives of a cubic spline through Spline_X and
    ''' Spline_Y whose end slopes are Yp1 and Ypn, by a forward sweep and back substitution of the
    ''' tridiagonal system; neighbouring Spline_X values must differ.
    ''' </summary>
    Public Sub Clamped_Spline_Coefficients(ByRef N As Integer, ByRef Yp1 As Double, ByRef Ypn As Double)
        'This subroutine calculates the spline coeffients for clamped conditions

        Dim I, J As Integer
        Dim Si, Sig, Sa, Un As Double
        Dim U(N) As Double
        On Error GoTo L0
        ' -0.5 and U(1) encode the slope condition at point 1; Sa = 0.5 and Un do the same at
        ' point N.
        Spline_Coef(1) = -0.5
        U(1) = (3 / (Spline_X(2) - Spline_X(1))) * ((Spline_Y(2) - Spline_Y(1)) / (Spline_X(2) - Spline_X(1)) - Yp1)
        ' Forward sweep: Spline_Coef(I) temporarily holds the elimination factor and U(I) the
        ' reduced right side, which the back substitution turns into second derivatives.
        For I = 2 To N - 1
            Sig = (Spline_X(I) - Spline_X(I - 1)) / (Spline_X(I + 1) - Spline_X(I - 1))
            Si = Sig * Spline_Coef(I - 1) + 2
            Spline_Coef(I) = (Sig - 1) / Si
            U(I) = 6 * ((Spline_Y(I + 1) - Spline_Y(I)) / (Spline_X(I + 1) - Spline_X(I)) - (Spline_Y(I) - Spline_Y(I - 1)) / (Spline_X(I) - Spline_X(I - 1))) / (Spline_X(I + 1) - Spline_X(I - 1))
            U(I) = (U(I) - Sig * U(I - 1)) / Si
        Next I
        Sa = 0.5
        Un = (3 / (Spline_X(N) - Spline_X(N - 1))) * (Ypn - (Spline_Y(N) - Spline_Y(N - 1)) / (Spline_X(N) - Spline_X(N - 1)))
        Spline_Coef(N) = (Un - Sa * U(N - 1)) / (Sa * Spline_Coef(N - 1) + 1)
        For J = N - 1 To 1 Step -1
            Spline_Coef(J) = Spline_Coef(J) * Spline_Coef(J + 1) + U(J)
        Next J
        Exit Sub
' Errors are logged without setting ErrorFlag, so Spline_Coef may be left partly filled.
L0:
        SaveAllParametersOnError("Clamped_Spline_Coefficients")
    End Sub

    ''' <summary>
    ''' Natural-spline version: second derivatives at points 1 and N are zero. Fewer than 2 points,
    ''' a zero-length interval or a zero pivot sets ErrorFlag and returns early.
    ''' </summary>
    Public Sub Free_End_Spline_Coefficients(ByRef N As Integer)
        'This subroutine calculates the spline coeffients for free end conditions

        On Error GoTo L0
        Dim P, Q, D As Double
        Dim I, K As Integer
        Dim H As Double

        If N < 2 Then
            ErrorFlag = True
            Exit Sub
        End If
        Dim U() As Double
        Dim Temp() As Double
        ReDim U(N), Temp(N)
        ' The elimination keeps M(K) = U(K + 1) * M(K + 1) + Temp(K + 1), with M the second
        ' derivative; U(2) = Temp(2) = 0 encodes M(1) = 0.
        U(2) = 0
        Temp(2) = 0
        For K = 2 To N - 1
            P = Spline_X(K) - Spline_X(K - 1)
            Q = Spline_X(K + 1) - Spline_X(K)
            If Q = 0 Or P = 0 Then
                ErrorFlag = True
                Exit Sub
            End If
            ' Row K of the system divided by Q reads (P/Q) M(K-1) + 2 (P/Q + 1) M(K) + M(K+1) = D;
            ' substituting M(K-1) from the previous row leaves the pivot H.
            H = P / Q * (U(K) + 2) + 2
            If H = 0 Then
                ErrorFlag = True
                Exit Sub
            End If
            U(K + 1) = -1 / H
            D = 6 * ((Spline_Y(K + 1) - Spline_Y(K)) / Q - (Spline_Y(K) - Spline_Y(K - 1)) / P) / Q
            Temp(K + 1) = (D - P * Temp(K) / Q) / H
        Next K
        Spline_Coef(1) = 0
        Spline_Coef(N) = 0
        For K = 1 To N - 2
            I = N - K
            Spline_Coef(I) = U(I + 1) * Spline_Coef(I + 1) + Temp(I + 1)
        Next K
        Exit Sub
L0:
        SaveAllParametersOnError("Free_End_Spline_Coefficients")
    End Sub

    ''' <summary>
    ''' Evaluates the cubic spline at X over points 1 to N using Spline_Coef. Bisection finds the
    ''' interval containing X, which needs Spline_X in ascending order; X outside the range uses the
    ''' end interval's cubic.
    ''' </summary>
    Public Function Spline_Fit(ByRef N As Integer, ByRef X As Double) As Double
        'This function returns the spline fit value
        On Error GoTo L0
        Dim A As Double
        Dim B As Double
        Dim Diff_XS As Double
        Dim Upr_Indx, Low_Indx, Index1 As Integer

        Low_Indx = 1
        Upr_Indx = N
        Do While Upr_Indx - Low_Indx > 1
            ' CInt rounds halves to even, so bounds 1 and 4 give 2; each pass still narrows the
            ' bracket until the indices are adjacent.
            Index1 = CInt((Upr_Indx + Low_Indx) / 2)
            If Spline_X(Index1) > X Then
                Upr_Indx = Index1
            Else
                Low_Indx = Index1
            End If
        Loop
        Diff_XS = Spline_X(Upr_Indx) - Spline_X(Low_Indx)
        ' A and B are the linear weights of the two ends (A + B = 1), and the cubic terms vanish
        ' at both ends, so the fit passes through each point. Example: X halfway gives A = B = 0.5
        ' and a correction of -0.375 * (Coef_low + Coef_up) * Diff^2 / 6.
        A = (Spline_X(Upr_Indx) - X) / Diff_XS
        B = (X - Spline_X(Low_Indx)) / Diff_XS
        Spline_Fit = (A * Spline_Y(Low_Indx) + B * Spline_Y(Upr_Indx) + ((A ^ 3 - A) * Spline_Coef(Low_Indx) + (B ^ 3 - B) * Spline_Coef(Upr_Indx)) * (Diff_XS ^ 2) / 6)
        Exit Function
' On error ErrorFlag is set and the function returns 0.
L0:
        SaveAllParametersOnError("Spline_Fit")
        ErrorFlag = True
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the named result for airfoil Airfoil at the current A_O_A, linear in angle between
    ''' the two stored angles around it and clamped to row 0 or row Num_Alpha outside the table. An
    ''' unmatched Parameter string leaves the result at 0.
    ''' </summary>
    Public Function Interpolate_1(ByRef Airfoil As Integer, ByRef Parameter As String) As Double
        'This function interpolates for the near angle of attack

        On Error GoTo L1
        Dim Index1 As Integer
        ' Below the first stored angle the first row is returned unchanged, with no extrapolation.
        If A_O_A < Alpha(0, Airfoil) Then
            If Parameter = "Reynolds" Then
                Interpolate_1 = Reynolds(0, Airfoil)
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(0, Airfoil)
            ElseIf Parameter = "Lift_Coef" Then
                Interpolate_1 = Lift_Coef(0, Airfoil)
            ElseIf Parameter = "Drag_Coef" Then
                Interpolate_1 = Drag_Coef(0, Airfoil)
            ElseIf Parameter = "Pitch_Mom_25" Then
                Interpolate_1 = Pitch_Mom_25(0, Airfoil)
            ElseIf Parameter = "Upper_Transition_Length" Then
                Interpolate_1 = Upper_Transition_Length(0, Airfoil)
            ElseIf Parameter = "Lower_Transition_Length" Then
                Interpolate_1 = Lower_Transition_Length(0, Airfoil)
            ElseIf Parameter = "Upper_Separation_Length" Then
                Interpolate_1 = Upper_Separation_Length(0, Airfoil)
            ElseIf Parameter = "Lower_Separation_Length" Then
                Interpolate_1 = Lower_Separation_Length(0, Airfoil)
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(0, Airfoil)
            End If
        ElseIf A_O_A > Alpha(Num_Alpha, Airfoil) Then
            If Parameter = "Reynolds" Then
                Interpolate_1 = Reynolds(Num_Alpha, Airfoil)
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(Num_Alpha, Airfoil)
            ElseIf Parameter = "Lift_Coef" Then
                Interpolate_1 = Lift_Coef(Num_Alpha, Airfoil)
            ElseIf Parameter = "Drag_Coef" Then
                Interpolate_1 = Drag_Coef(Num_Alpha, Airfoil)
            ElseIf Parameter = "Pitch_Mom_25" Then
                Interpolate_1 = Pitch_Mom_25(Num_Alpha, Airfoil)
            ElseIf Parameter = "Upper_Transition_Length" Then
                Interpolate_1 = Upper_Transition_Length(Num_Alpha, Airfoil)
            ElseIf Parameter = "Lower_Transition_Length" Then
                Interpolate_1 = Lower_Transition_Length(Num_Alpha, Airfoil)
            ElseIf Parameter = "Upper_Separation_Length" Then
                Interpolate_1 = Upper_Separation_Length(Num_Alpha, Airfoil)
            ElseIf Parameter = "Lower_Separation_Length" Then
                Interpolate_1 = Lower_Separation_Length(Num_Alpha, Airfoil)
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(Num_Alpha, Airfoil)
            End If
        Else
            Index1 = 0
            ' An angle within 0.00001 * Degree of the first row takes that row directly at
            ' Got_One.
            If Abs(A_O_A - Alpha(Index1, Airfoil)) < 0.00001 * Degree Then GoTo Got_One
            Index1 = 1
            ' Finds the first row whose angle is not below A_O_A, which needs Alpha in ascending
            ' order; the range checks above keep the search within Num_Alpha.
            Do While A_O_A > Alpha(Index1, Airfoil)
                Index1 = Index1 + 1
            Loop
            If Parameter = "Reynolds" Then
                ' Example: stored angles 2 and 4 degrees with values 0.2 and 0.4 at A_O_A = 3
                ' degrees give 0.2 + 0.2 * 0.5 = 0.3.
                Interpolate_1 = Reynolds(Index1 - 1, Airfoil) + (Reynolds(Index1, Airfoil) - Reynolds(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(Index1 - 1, Airfoil) + (Free_Stream(Index1, Airfoil) - Free_Stream(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Lift_Coef" Then
                Interpolate_1 = Lift_Coef(Index1 - 1, Airfoil) + (Lift_Coef(Index1, Airfoil) - Lift_Coef(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Drag_Coef" Then
                Interpolate_1 = Drag_Coef(Index1 - 1, Airfoil) + (Drag_Coef(Index1, Airfoil) - Drag_Coef(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Pitch_Mom_25" Then
                Interpolate_1 = Pitch_Mom_25(Index1 - 1, Airfoil) + (Pitch_Mom_25(Index1, Airfoil) - Pitch_Mom_25(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Upper_Transition_Length" Then
                Interpolate_1 = Upper_Transition_Length(Index1 - 1, Airfoil) + (Upper_Transition_Length(Index1, Airfoil) - Upper_Transition_Length(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Lower_Transition_Length" Then
                Interpolate_1 = Lower_Transition_Length(Index1 - 1, Airfoil) + (Lower_Transition_Length(Index1, Airfoil) - Lower_Transition_Length(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Upper_Separation_Length" Then
                Interpolate_1 = Upper_Separation_Length(Index1 - 1, Airfoil) + (Upper_Separation_Length(Index1, Airfoil) - Upper_Separation_Length(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Lower_Separation_Length" Then
                Interpolate_1 = Lower_Separation_Length(Index1 - 1, Airfoil) + (Lower_Separation_Length(Index1, Airfoil) - Lower_Separation_Length(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            ElseIf Parameter = "Free_Stream" Then
                Interpolate_1 = Free_Stream(Index1 - 1, Airfoil) + (Free_Stream(Index1, Airfoil) - Free_Stream(Index1 - 1, Airfoil)) * (A_O_A - Alpha(Index1 - 1, Airfoil)) / (Alpha(Index1, Airfoil) - Alpha(Index1 - 1, Airfoil))
            End If
        End If
        Exit Function
Got_One:
        If Parameter = "Reynolds" Then
            Interpolate_1 = Reynolds(Index1, Airfoil)
        ElseIf Parameter = "Free_Stream" Then
            Interpolate_1 = Free_Stream(Index1, Airfoil)
        ElseIf Parameter = "Lift_Coef" Then
            Interpolate_1 = Lift_Coef(Index1, Airfoil)
        ElseIf Parameter = "Drag_Coef" Then
            Interpolate_1 = Drag_Coef(Index1, Airfoil)
        ElseIf Parameter = "Pitch_Mom_25" Then
            Interpolate_1 = Pitch_Mom_25(Index1, Airfoil)
        ElseIf Parameter = "Upper_Transition_Length" Then
            Interpolate_1 = Upper_Transition_Length(Index1, Airfoil)
        ElseIf Parameter = "Lower_Transition_Length" Then
            Interpolate_1 = Lower_Transition_Length(Index1, Airfoil)
        ElseIf Parameter = "Upper_Separation_Length" Then
            Interpolate_1 = Upper_Separation_Length(Index1, Airfoil)
        ElseIf Parameter = "Lower_Separation_Length" Then
            Interpolate_1 = Lower_Separation_Length(Index1, Airfoil)
        ElseIf Parameter = "Free_Stream" Then
            Interpolate_1 = Free_Stream(Index1, Airfoil)
        End If
        Exit Function
' Errors are logged and the function returns whatever value was set before the error, 0 if none
' was.
L1:
        SaveAllParametersOnError("Interpolate_1")
        Exit Function
    End Function
End Class
