' Drives the airfoil design form's scroll bars and option menus. Each bar handler turns the bar
' position into one design parameter of the current Airfoil, for the surface chosen by mnuUpper or
' mnuLower, and rewrites the matching text readouts. The end-velocity and recovery-magnitude
' handlers then adjust other parameters until Convergence_Loop_Error reports a small enough error.
' After that, Satisfy_Convergence, Update_Bars, an optional Create_Airfoil and Velocity_Draw
' refresh the form. Update_Bars goes the other way, mapping stored parameters back to bar
' positions with the linear scalings the handlers undo, and the default menu loads a mirrored
' parameter set and resets the shared option and control flags.
Option Strict Off
Option Explicit On

Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Sets each bar and readout from the stored parameters of Airfoil for the checked surface and
	''' point. It uses the inverse of each bar handler's mapping, so bars moved by convergence loops
	''' line up again with the values behind them.
	''' </summary>
	Public Sub Update_Bars()
		
		' A run-time error, such as a bar value outside its Minimum to Maximum range, jumps to the
		' empty handler, so controls after the failing line keep their old values.
		On Error GoTo Errorhandler
		
		
		Dim k As Integer
		

		Dim dX As Double
		
		' On the upper surface First to Fifth select points 6 down to 2 and the remaining choice
		' selects point 1. On the lower surface First to Fifth select 7 to 11 and otherwise 12, so
		' First picks one of the two middle points, 6 or 7.
		If mnuUpper.Checked = True Then
			If (First.Checked = True) Then
				k = 6
			ElseIf (Second.Checked = True) Then 
				k = 5
			ElseIf (Third.Checked = True) Then 
				k = 4
			ElseIf (Forth.Checked = True) Then 
				k = 3
			ElseIf (Fifth.Checked = True) Then 
				k = 2
			Else 
				k = 1
			End If
			
			' The upper bar runs opposite to Theta_Slope: the default Theta_Slope(6) of 43 gives
			' 47 - 43 = 4, and the lower branch uses Theta_Slope - 45, so the mirrored point 7 at
			' 49 also gives 4.
			Chord_Location_Bar.Value = 47 - Theta_Slope(k, Airfoil)
			' Chord position is x = (1 + cos θ) / 2, which is 1 at θ = 0 and 0 at θ = π; every dX
			' below is a difference of this formula at neighbouring indices.
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + System.Math.Cos(Circle_Theta(Theta_Slope(k, Airfoil)))) / 2, 3)
			' The bar factor is 1000 times the Design Cl factor, so bar = 8000 - 1000 × Cl; for
			' example Cl 0.5 puts the bar at 7500 and Cl 0 at 8000.
			Slope_Bar.Value = CInt(8000 - 109.66227 * Slope(k, Airfoil) / Degree)
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * (Slope(k, Airfoil) / Degree), 3)
			
			' End velocity 0.7612 maps to 10000 - 7612 = 2388; End_V is shared by both surfaces,
			' so both branches set this bar the same way.
			End_V_Bar.Value = CInt(10000 - (End_V(Airfoil) * 10000))
			' The upper end slope is shown with its sign reversed: 0.443 gives 1000 - 443 = 557,
			' while the lower branch adds, so -0.443 also gives 557.
			End_Slope_Bar.Value = CInt(1000 - (End_Slope_Top(Airfoil) * 1000))
			
			' Upper recovery slope 1.5 maps to 15000; the lower branch negates, so the mirrored
			' -1.5 lands on the same position.
			Pressure_Recovery_Slope_Bar.Value = CInt(Top_Pressure_Recovery_Slope(Airfoil) * 10000)
			' dX is the chord step between index Theta_Slope(1) and the index before it; the
			' readout rescales the stored slope by dTheta / dX.
			dX = ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(1, Airfoil)))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(1, Airfoil) - 1))) / 2)
			
			Entry_Slope.Text = FormatNumber(Top_Pressure_Recovery_Slope(Airfoil) * dTheta / dX, 3)
			
			' The upper trailing-edge readout uses the chord step between indices 1 and 2, the
			' first two points of the distribution.
			dX = (1 + System.Math.Cos(Circle_Theta(2))) / 2 - ((1 + System.Math.Cos(Circle_Theta(1))) / 2)
			
			Trailing_Edge_Slope.Text = FormatNumber(End_Slope_Top(Airfoil) * dTheta / dX, 3)
			
			' Magnitude 0.5 sits at position 30000 and each 1.0 above it moves the bar 20000
			' lower; the default 1.2258 gives 30000 - 20000 × 0.7258 ≈ 15484.
			Pressure_Recovery_Magnitude_Bar.Value = CInt(30000 - (20000 * (Top_Pressure_Recovery(Airfoil) - 0.5)))
			Pressure_Recovery_Magnitude.Text = FormatNumber(Top_Pressure_Recovery(Airfoil), 3)
			
		Else
			
			If (First.Checked = True) Then
				k = 7
			ElseIf (Second.Checked = True) Then 
				k = 8
			ElseIf (Third.Checked = True) Then 
				k = 9
			ElseIf (Forth.Checked = True) Then 
				k = 10
			ElseIf (Fifth.Checked = True) Then 
				k = 11
			Else 
				k = 12
			End If
			
			Chord_Location_Bar.Value = Theta_Slope(k, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + System.Math.Cos(Circle_Theta(Theta_Slope(k, Airfoil)))) / 2, 3)
			Slope_Bar.Value = CInt(8000 - 109.66227 * (Slope(k, Airfoil) / Degree))
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(k, Airfoil) / Degree, 3)
			
			End_V_Bar.Value = CInt(10000 - (End_V(Airfoil) * 10000))
			End_Slope_Bar.Value = CInt(1000 + (End_Slope_Bottom(Airfoil) * 1000))
			
			Pressure_Recovery_Slope_Bar.Value = CInt(-(Bottom_Pressure_Recovery_Slope(Airfoil) * 10000))
			' The lower entry step runs from Theta_Slope(12) to the next index, mirroring the
			' upper side, which steps back from Theta_Slope(1).
			dX = ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(12, Airfoil) + 1))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(12, Airfoil)))) / 2)
			
			Entry_Slope.Text = FormatNumber(Bottom_Pressure_Recovery_Slope(Airfoil) * dTheta / dX, 3)
			
			' The lower trailing edge is the last index, Foil_Data_Count(Airfoil), so the step is
			' between it and the index before.
			dX = ((1 + System.Math.Cos(Circle_Theta(Foil_Data_Count(Airfoil)))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Foil_Data_Count(Airfoil) - 1))) / 2)
			
			Trailing_Edge_Slope.Text = FormatNumber(End_Slope_Bottom(Airfoil) * dTheta / dX, 3)
			
			Pressure_Recovery_Magnitude_Bar.Value = CInt(Str(30000 - (20000 * (Bottom_Pressure_Recovery(Airfoil) - 0.5))))
			Pressure_Recovery_Magnitude.Text = FormatNumber(Bottom_Pressure_Recovery(Airfoil), 3)
			
		End If
		
		' Both surfaces share End_V, so this readout is written once after the branch.
		End_Magnitude.Text = FormatNumber(End_V(Airfoil), 3)
		
		Exit Sub
		
Errorhandler: 
		
	End Sub

    ''' <summary>
    ''' Sets one end slope and leaves any rebalancing to Satisfy_Convergence; unlike the other bar
    ''' handlers it does not call Update_Bars, so only the trailing-edge readout is rewritten
    ''' directly.
    ''' </summary>
    Private Sub End_Slope_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles End_Slope_Bar.Scroll
        On Error GoTo Errorhandler


        Dim dX As Double

        ' Every bar handler clears Front_Control and sets Recovery_Control; the default menu sets
        ' the opposite pair.
        Front_Control = False
        Recovery_Control = True

        If mnuUpper.Checked = True Then
            ' Inverse of Update_Bars: position 557 gives (1000 - 557) / 1000 = 0.443 on the upper
            ' side and (557 - 1000) / 1000 = -0.443 on the lower side.
            End_Slope_Top(Airfoil) = (1000 - eventArgs.NewValue) / 1000

            dX = ((1 + System.Math.Cos(Circle_Theta(2))) / 2) - ((1 + System.Math.Cos(Circle_Theta(1))) / 2)

            Trailing_Edge_Slope.Text = FormatNumber(End_Slope_Top(Airfoil) * dTheta / dX, 3)
        Else
            End_Slope_Bottom(Airfoil) = (eventArgs.NewValue - 1000) / 1000

            dX = ((1 + System.Math.Cos(Circle_Theta(Foil_Data_Count(Airfoil)))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Foil_Data_Count(Airfoil) - 1))) / 2)

            Trailing_Edge_Slope.Text = FormatNumber(End_Slope_Bottom(Airfoil) * dTheta / dX, 3)
        End If

        Satisfy_Convergence()
        ' Marks the design as changed; the default menu clears this flag after loading.
        Modified_Airfoil_Flag = True

        ' Geometry is rebuilt only in continuous-display mode, while the velocity plot is redrawn
        ' on every change.
        If ContinuousDisplay_Option = True Then
            Create_Airfoil()
        End If

        Velocity_Draw()

        Exit Sub

Errorhandler:

    End Sub

    ''' <summary>
    ''' Sets the end velocity from the bar, then repeats correction passes. Each pass asks
    ''' Convergence_Loop_Error which of equations 13, 14 or 15 is failing and adjusts the parameters
    ''' tied to that equation.
    ''' </summary>
    Private Sub End_V_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles End_V_Bar.Scroll

        On Error GoTo Errorhandler

        Dim Convergence_Flag As Integer

        Dim Mid_Point, Mid_Point_Error As Double

        Dim Position As Integer

        Front_Control = False
        Recovery_Control = True

        ' Bar 2388 gives (10000 - 2388) / 10000 = 0.7612; the position passes through CStr and Val
        ' before the arithmetic.
        End_V(Airfoil) = ((10000 - Val(CStr(eventArgs.NewValue))) / 10000)

        Dim i As Integer
        i = 1

        ' Both arguments are filled by reference: the error tested by the loop and the number of
        ' the equation to correct next.
        Call Convergence_Loop_Error(Mid_Point_Error, Convergence_Flag)

        ' With i starting at 1 and the test at i >= 20, at most 19 outer passes run, and the loop
        ' then exits even if the error is still above 1e-10.
        Do Until Mid_Point_Error <= 0.0000000001 Or i >= 20

            ' The equation 13 step moves both recovery magnitudes by a quarter of the residual in
            ' the same direction. It runs at most 49 inner passes, or until the residual is within
            ' 1e-6.
            If Convergence_Flag = 13 Then
                Dim j As Integer
                j = 1
                Mid_Point = 1
                While Math.Abs(Mid_Point) > 0.000001 And j < 50
                    ' Each pass recomputes the profile and refills P over indices 1 to
                    ' Foil_Data_Count before evaluating the equation, so the residual is taken
                    ' after the latest parameter change.
                    Velocity_Profile()

                    For Position = 1 To Foil_Data_Count(Airfoil)
                        P(Position) = P_Function(Position)
                    Next

                    Mid_Point = Equation_13(P)

                    Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + (0.25 * Mid_Point)
                    Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) + (0.25 * Mid_Point)

                    j += 1
                End While
            End If

            If Convergence_Flag = 14 Then
                ' In leading-edge mode the equation 14 work goes to Converge_Equation14_Front. In
                ' trailing-edge mode the end slopes are moved first, and the point slopes only if
                ' that does not converge.
                If TrailingEdgeAdjust_Option = False Then
                    Converge_Equation14_Front()
                Else
                    Dim j As Integer

                    j = 1
                    Mid_Point = 1

                    While Math.Abs(Mid_Point) > 0.00000000001 And j < 50
                        Call Velocity_Profile()

                        For Position = 1 To Foil_Data_Count(Airfoil)
                            P(Position) = P_Function(Position)
                        Next

                        Mid_Point = Equation_14(P)

                        ' Top and bottom end slopes move in opposite directions by 3.5 times the
                        ' residual, and each is clamped to the range -1 to 1.
                        End_Slope_Top(Airfoil) = End_Slope_Top(Airfoil) - (3.5 * Mid_Point)
                        If End_Slope_Top(Airfoil) < -1 Then
                            End_Slope_Top(Airfoil) = -1
                        End If
                        If End_Slope_Top(Airfoil) > 1 Then
                            End_Slope_Top(Airfoil) = 1
                        End If

                        End_Slope_Bottom(Airfoil) = End_Slope_Bottom(Airfoil) + (3.5 * Mid_Point)

                        If End_Slope_Bottom(Airfoil) > 1 Then
                            End_Slope_Bottom(Airfoil) = 1
                        End If

                        If End_Slope_Bottom(Airfoil) < -1 Then
                            End_Slope_Bottom(Airfoil) = -1
                        End If

                        j += 1
                    End While

                    ' If the residual is still above 1e-11 after the end-slope passes, a second
                    ' loop removes it by changing Slope(6) and Slope(7) instead.
                    If Math.Abs(Mid_Point) > 0.00000000001 Then

                        j = 1
                        Mid_Point = 1

                        While Math.Abs(Mid_Point) > 0.00000000001 And j < 50
                            Call Velocity_Profile()

                            For Position = 1 To Foil_Data_Count(Airfoil)
                                P(Position) = P_Function(Position)
                            Next

                            Mid_Point = Equation_14(P)

                            If Symmetric_Create_Option = True Then
                                ' Symmetric mode moves only Slope(6), by a quarter step, and then
                                ' calls Symmetric_Option_Selected; the other branch moves Slope(6)
                                ' and Slope(7) by half steps in opposite directions.
                                Slope(6, Airfoil) = Slope(6, Airfoil) - (0.25 * Mid_Point)

                                ' Slope(6) must stay at or above Slope(5) and at most 72.95
                                ' degrees. If it drops below Slope(5), most of the step is undone:
                                ' residual 0.1 moves it -0.025 then +0.024, a net -0.001. The
                                ' downward sweep then lowers any Slope(n) above Slope(n+1),
                                ' keeping Slope(1..6) nondecreasing.
                                If Slope(6, Airfoil) < Slope(5, Airfoil) Or Slope(6, Airfoil) / Degree > 72.95 Then
                                    If Slope(6, Airfoil) < Slope(5, Airfoil) Then
                                        Slope(6, Airfoil) = Slope(6, Airfoil) + (0.24 * Mid_Point)
                                        For Position = 5 To 1 Step -1
                                            If Slope(Position, Airfoil) > Slope(Position + 1, Airfoil) Then
                                                Slope(Position, Airfoil) = Slope(Position + 1, Airfoil)
                                            End If
                                        Next
                                    Else
                                        Slope(6, Airfoil) = 72.95 * Degree
                                    End If
                                End If

                                Call Symmetric_Option_Selected()
                            Else
                                ' The same rule with half steps: residual 0.1 gives -0.05 and then
                                ' +0.049 when Slope(5) is crossed.
                                Slope(6, Airfoil) = Slope(6, Airfoil) - (0.5 * Mid_Point)
                                If Slope(6, Airfoil) < Slope(5, Airfoil) Or Slope(6, Airfoil) / Degree > 72.95 Then
                                    If Slope(6, Airfoil) < Slope(5, Airfoil) Then
                                        Slope(6, Airfoil) = Slope(6, Airfoil) + (0.49 * Mid_Point)
                                        For Position = 5 To 1 Step -1
                                            If Slope(Position, Airfoil) > Slope(Position + 1, Airfoil) Then
                                                Slope(Position, Airfoil) = Slope(Position + 1, Airfoil)
                                            End If
                                        Next
                                    Else
                                        Slope(6, Airfoil) = 72.95 * Degree
                                    End If
                                End If

                                Slope(7, Airfoil) = Slope(7, Airfoil) + (0.5 * Mid_Point)
                                ' Mirror rule for the lower side: Slope(7) must stay at or below
                                ' Slope(8) and at least -72.95 degrees. A violation keeps only
                                ' 0.01 of the step, and the sweep from 8 to 12 raises any Slope(n)
                                ' below Slope(n-1), keeping Slope(7..12) nondecreasing.
                                If Slope(7, Airfoil) > Slope(8, Airfoil) Or Slope(7, Airfoil) / Degree < -72.95 Then
                                    If Slope(7, Airfoil) > Slope(8, Airfoil) Then
                                        Slope(7, Airfoil) = Slope(7, Airfoil) - (0.49 * Mid_Point)
                                        For Position = 8 To 12 Step 1
                                            If Slope(Position, Airfoil) < Slope(Position - 1, Airfoil) Then
                                                Slope(Position, Airfoil) = Slope(Position - 1, Airfoil)
                                            End If
                                        Next
                                    Else
                                        Slope(7, Airfoil) = -72.95 * Degree
                                    End If
                                End If
                            End If

                            j += 1
                        End While
                    End If

                End If
            End If

            ' The equation 15 step moves the two recovery magnitudes in opposite directions by a
            ' quarter of the residual, and is skipped when Symmetric_Create_Option is set.
            If Convergence_Flag = 15 And Symmetric_Create_Option = False Then
                Dim j As Integer

                j = 1
                Mid_Point = 1

                j = 1

                While Math.Abs(Mid_Point) > 0.00000000001 And j < 50
                    Call Velocity_Profile()

                    For Position = 1 To Foil_Data_Count(Airfoil)
                        P(Position) = P_Function(Position)
                    Next

                    Mid_Point = Equation_15(P)

                    Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + (0.25 * Mid_Point)
                    Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) - (0.25 * Mid_Point)

                    j += 1
                End While
            End If

            i += 1

            ' Error and flag are refreshed at the end of each pass, so the Do Until test and the
            ' next choice of equation see the corrected state.
            Call Convergence_Loop_Error(Mid_Point_Error, Convergence_Flag)
        Loop

        Satisfy_Convergence()

        Modified_Airfoil_Flag = True

        ' The loops changed parameters other than End_V, so the bars for the selected point and
        ' surface are moved to match.
        Update_Bars()

        If ContinuousDisplay_Option = True Then
            Create_Airfoil()
        End If
        Velocity_Draw()

        Exit Sub

Errorhandler:

    End Sub

    ''' <summary>
    ''' Sets one surface's recovery magnitude, then restores the failing equation with a secant
    ''' iteration on the other magnitude, allowing up to 199 outer passes.
    ''' </summary>
    Private Sub Pressure_Recovery_Magnitude_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Pressure_Recovery_Magnitude_Bar.Scroll

        On Error GoTo Errorhandler

        Dim Convergence_Flag As Integer

        Dim Mid_Point, Mid_Point_Previous, Difference, New_dMidpoint, dx, Older_MidPoint, Mid_Point_Error As Double

        Dim Position As Integer

        Front_Control = False
        Recovery_Control = True

        If mnuUpper.Checked = True Then
            ' Inverse of Update_Bars: position 15484 gives 0.5 + 14516 / 20000 = 1.2258.
            Top_Pressure_Recovery(Airfoil) = 0.5 + ((30000 - eventArgs.NewValue) / 20000)
        Else
            Bottom_Pressure_Recovery(Airfoil) = 0.5 + (((30000 - eventArgs.NewValue) / 20000))
        End If

        Dim i As Integer
        i = 1

        Call Convergence_Loop_Error(Mid_Point_Error, Convergence_Flag)

        Do Until Mid_Point_Error <= 0.0000000001 Or i >= 200

            ' With mnuLower checked, the top magnitude is the unknown; otherwise the bottom one
            ' is. When the surface menus are exclusive, this is the magnitude that was not just
            ' set from the bar.
            If Convergence_Flag = 13 Then
                Dim j As Integer
                j = 1

                Call Velocity_Profile()

                For Position = 1 To Foil_Data_Count(Airfoil)
                    P(Position) = P_Function(Position)
                Next

                ' The first secant point is the current value with residual r0; the second is that
                ' value plus r0, a trial step sized by the residual itself.
                Mid_Point_Previous = Equation_13(P)

                If mnuLower.Checked = True Then
                    Older_MidPoint = Top_Pressure_Recovery(Airfoil)
                    Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + Mid_Point_Previous
                    Mid_Point = Top_Pressure_Recovery(Airfoil)
                Else
                    Older_MidPoint = Bottom_Pressure_Recovery(Airfoil)
                    Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) + Mid_Point_Previous
                    Mid_Point = Bottom_Pressure_Recovery(Airfoil)
                End If

                Do Until Math.Abs(Mid_Point_Previous) <= 0.000000000001 Or j >= 50
                    Call Velocity_Profile()

                    For Position = 1 To Foil_Data_Count(Airfoil)
                        P(Position) = P_Function(Position)
                    Next

                    New_dMidpoint = Equation_13(P)

                    ' Secant update x2 = x0 - r0 × (x1 - x0) / (r1 - r0). Example: x0 = 1.0 and r0
                    ' = 0.1 give x1 = 1.1; if r1 = 0.04, dx = 0.1 / -0.06 ≈ -1.667 and x2 ≈
                    ' 1.1667, where the line through both points crosses zero.
                    Difference = New_dMidpoint - Mid_Point_Previous

                    ' When the two residuals agree within 1e-20 the division is skipped and the
                    ' unknown keeps its value, while the shift below still runs.
                    If Math.Abs(Difference) > 0.00000000000000000001 Then
                        dx = (Mid_Point - Older_MidPoint) / Difference

                        If mnuLower.Checked = True Then
                            Top_Pressure_Recovery(Airfoil) = Older_MidPoint - (dx * Mid_Point_Previous)
                        Else
                            Bottom_Pressure_Recovery(Airfoil) = Older_MidPoint - (dx * Mid_Point_Previous)
                        End If
                    End If

                    ' Shifting x0 to x1 and r0 to r1 before reading x2 sets up the next secant
                    ' pair; the loop stops once |r0| is at most 1e-12 or after 49 passes.
                    Older_MidPoint = Mid_Point
                    Mid_Point_Previous = New_dMidpoint

                    If mnuLower.Checked = True Then
                        Mid_Point = Top_Pressure_Recovery(Airfoil)
                    Else
                        Mid_Point = Bottom_Pressure_Recovery(Airfoil)
                    End If

                    j += 1
                Loop
            End If

            ' Equation 14 is handed entirely to Converge_Equation14_Front or
            ' Converge_Equation14_End, depending on the edge-adjust option.
            If Convergence_Flag = 14 Then
                If TrailingEdgeAdjust_Option = False Then
                    Converge_Equation14_Front()
                Else
                    Converge_Equation14_End()
                End If
            End If

            ' The same secant scheme is used, but the first trial adds r0 to the top magnitude and
            ' subtracts it from the bottom one. Later secant steps take their sign from the
            ' residuals.
            If Convergence_Flag = 15 Then
                Dim j As Integer
                j = 1

                Call Velocity_Profile()

                For Position = 1 To Foil_Data_Count(Airfoil)
                    P(Position) = P_Function(Position)
                Next

                Mid_Point_Previous = Equation_15(P)

                If mnuLower.Checked = True Then
                    Older_MidPoint = Top_Pressure_Recovery(Airfoil)
                    Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + Mid_Point_Previous
                    Mid_Point = Top_Pressure_Recovery(Airfoil)
                Else
                    Older_MidPoint = Bottom_Pressure_Recovery(Airfoil)
                    Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) - Mid_Point_Previous
                    Mid_Point = Bottom_Pressure_Recovery(Airfoil)
                End If

                Do Until Math.Abs(Mid_Point_Previous) <= 0.000000000001 Or j >= 50
                    Call Velocity_Profile()

                    For Position = 1 To Foil_Data_Count(Airfoil)
                        P(Position) = P_Function(Position)
                    Next

                    New_dMidpoint = Equation_15(P)

                    Difference = New_dMidpoint - Mid_Point_Previous

                    If Math.Abs(Difference) > 0.00000000000000000001 Then
                        dx = (Mid_Point - Older_MidPoint) / Difference

                        If mnuLower.Checked = True Then
                            Top_Pressure_Recovery(Airfoil) = Older_MidPoint - (dx * Mid_Point_Previous)
                        Else
                            Bottom_Pressure_Recovery(Airfoil) = Older_MidPoint - (dx * Mid_Point_Previous)
                        End If
                    End If

                    Older_MidPoint = Mid_Point
                    Mid_Point_Previous = New_dMidpoint

                    If mnuLower.Checked = True Then
                        Mid_Point = Top_Pressure_Recovery(Airfoil)
                    Else
                        Mid_Point = Bottom_Pressure_Recovery(Airfoil)
                    End If

                    j += 1
                Loop
            End If

            i += 1

            Call Convergence_Loop_Error(Mid_Point_Error, Convergence_Flag)
        Loop

        Satisfy_Convergence()

        Modified_Airfoil_Flag = True

        Update_Bars()

        If ContinuousDisplay_Option = True Then
            Create_Airfoil()
        End If
        Velocity_Draw()

        Exit Sub

Errorhandler:

    End Sub

    ''' <summary>
    ''' Sets one recovery slope and relies on Satisfy_Convergence, then calls Update_Bars to bring
    ''' the other bars in line.
    ''' </summary>
    Private Sub Pressure_Recovery_Slope_Bar_Change(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Pressure_Recovery_Slope_Bar.Scroll

        On Error GoTo Errorhandler

        Dim dX As Double
        Front_Control = False
        Recovery_Control = True

        If mnuUpper.Checked = True Then
            ' Position 15000 gives 1.5 on the upper side and -1.5 on the lower side.
            Top_Pressure_Recovery_Slope(Airfoil) = eventArgs.NewValue / 10000

            dX = ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(1, Airfoil)))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(1, Airfoil) - 1))) / 2)

            Entry_Slope.Text = FormatNumber(Top_Pressure_Recovery_Slope(Airfoil) * dTheta / dX, 3)
        Else
            Bottom_Pressure_Recovery_Slope(Airfoil) = -eventArgs.NewValue / 10000

            dX = ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(12, Airfoil) + 1))) / 2) - ((1 + System.Math.Cos(Circle_Theta(Theta_Slope(12, Airfoil)))) / 2)

            Entry_Slope.Text = FormatNumber(Bottom_Pressure_Recovery_Slope(Airfoil) * dTheta / dX, 3)
        End If

        Satisfy_Convergence()

        Modified_Airfoil_Flag = True
        Update_Bars()

        If ContinuousDisplay_Option = True Then
            Create_Airfoil()
        End If
        Velocity_Draw()

        Exit Sub

Errorhandler:

    End Sub

    ''' <summary>
    ''' Copies the shared option flags onto the menu check marks; the two edge-adjust items are set
    ''' as opposites from the single TrailingEdgeAdjust_Option flag.
    ''' </summary>
    Private Sub Option_Flag_Set()


        On Error GoTo Errorhandler

        If TrailingEdgeAdjust_Option = True Then
            mnuTrailingEdgeAdjust.Checked = True
            mnuLeadingEdgeAdjust.Checked = False
        Else
            mnuTrailingEdgeAdjust.Checked = False
            mnuLeadingEdgeAdjust.Checked = True
        End If

        mnuContinuousDisplay.Checked = ContinuousDisplay_Option
        mnuSymmetric.Checked = Symmetric_Create_Option
        mnuContinuousSlope.Checked = ContinuousSlope_Option

        Exit Sub

' Unlike the bar handlers, this handler reports the error number in a message box.
Errorhandler:

        MsgBox("Error number " & Str(Err.Number) & " has occured in the Option_Flag_Set subroutine." & vbCrLf & "Please report all errors to errors@wingsection.example")

    End Sub
    ''' <summary>
    ''' Keeps both name arrays of the current Airfoil equal to the text box; it also fires when code
    ''' sets Airfoil_Name.Text, as the default menu does.
    ''' </summary>
    Private Sub Airfoil_Name_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Name.TextChanged

        Header(Airfoil) = Airfoil_Name.Text
        Design_Name(Airfoil) = Airfoil_Name.Text

    End Sub

    ''' <summary>
    ''' Loads a built-in symmetric design into the current Airfoil slot and turns on continuous
    ''' display, trailing-edge adjustment and symmetric creation. It then regenerates and redraws
    ''' the design.
    ''' </summary>
    Public Sub mnuAirfoilDefault1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilDefault1.Click

        On Error GoTo Errorhandler

        Header(Airfoil) = "Default Symmetric"
        Airfoil_Name.Text = Header(Airfoil)

        mnuAirfoilDefault1.Checked = True
        mnuAirfoilDefault2.Checked = False

        ContinuousDisplay_Option = True
        TrailingEdgeAdjust_Option = True
        Symmetric_Create_Option = True
        Call Option_Flag_Set()

        ' The values mirror across surfaces: end slopes and recovery slopes change sign, recovery
        ' magnitudes are equal, and upper point k pairs with lower point 13 - k with its slope
        ' negated.
        End_V(Airfoil) = 0.7612
        End_Slope_Top(Airfoil) = 0.443
        Top_Pressure_Recovery(Airfoil) = 1.22581822820098
        Top_Pressure_Recovery_Slope(Airfoil) = 1.5
        End_Slope_Bottom(Airfoil) = -0.443
        Bottom_Pressure_Recovery(Airfoil) = 1.22581822820098
        Bottom_Pressure_Recovery_Slope(Airfoil) = -1.5
        Alpha_Zero(Airfoil) = 1E-07

        Slope(1, Airfoil) = 0.0318309889444078
        ' Theta_Slope rises from 16 to 43 over points 1 to 6 and from 49 to 76 over points 7 to
        ' 12; each mirrored pair sums to 92, for example 16 + 76 and 43 + 49.
        Theta_Slope(1, Airfoil) = 16
        Slope(2, Airfoil) = 0.0318309889444078
        Theta_Slope(2, Airfoil) = 26
        Slope(3, Airfoil) = 0.0318309889444078
        Theta_Slope(3, Airfoil) = 31
        Slope(4, Airfoil) = 0.0477464834166116
        Theta_Slope(4, Airfoil) = 38
        Slope(5, Airfoil) = 0.0636619778888155
        Theta_Slope(5, Airfoil) = 41
        Slope(6, Airfoil) = 0.0954929668332233
        Theta_Slope(6, Airfoil) = 43
        Slope(7, Airfoil) = -0.0954929668332233
        Theta_Slope(7, Airfoil) = 49
        Slope(8, Airfoil) = -0.0636619778888155
        Theta_Slope(8, Airfoil) = 51
        Slope(9, Airfoil) = -0.0477464834166116
        Theta_Slope(9, Airfoil) = 54
        Slope(10, Airfoil) = -0.0318309889444078
        Theta_Slope(10, Airfoil) = 61
        Slope(11, Airfoil) = -0.0318309889444078
        Theta_Slope(11, Airfoil) = 66
        Slope(12, Airfoil) = -0.0318309889444078
        Theta_Slope(12, Airfoil) = 76


        ' Save_Parameters runs after every parameter is assigned and before the profile and
        ' geometry are generated.
        Call Save_Parameters()

        Update_Bars()
        Call Velocity_Profile()
        Call Generate_Airfoil()

        ' When Generate_Airfoil raises ErrorFlag, the method returns before choosing surface and
        ' point, drawing, or clearing the modified flag.
        If ErrorFlag = True Then
            Exit Sub
        End If

        ' Selects the upper surface and its first point, and sets Front_Control on with
        ' Recovery_Control off, the reverse of what the bar handlers set.
        Front_Control = True
        mnuUpper.Checked = True
        First.Checked = True
        Recovery_Control = False
        Velocity_Draw()
        ' A freshly loaded default counts as unmodified.
        Modified_Airfoil_Flag = False

        Exit Sub

Errorhandler:

        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.mnuAirfoilDefault1_Click subroutine." & vbCrLf & "Please report all errors to errors@wingsection.example")

    End Sub
End Class
