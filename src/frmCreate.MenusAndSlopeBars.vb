' Edits the selected airfoil's pressure-distribution points through two scroll bars, six segment
' buttons and a set of menu toggles. The chord-location bar picks an index into Circle_Theta
' stored in Theta_Slope, and the slope bar picks a design-Cl value stored in Slope, both for the
' current Airfoil. mnuUpper.Checked picks the surface, with rows 1 to 6 for the upper surface and
' rows 7 to 12 for the lower. The checked First..Sixth button picks the row within that surface.
' Edits then run Satisfy_Convergence, set Modified_Airfoil_Flag, and refresh through Update_Bars,
' an optional Create_Airfoil and Velocity_Draw; the segment buttons load a row's stored values
' back into the bars.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Turns the bar position into a Theta_Slope index k and stores it in the selected row only if
	''' it stays strictly between its neighbours; otherwise k is clamped next to the neighbour and
	''' shown, but nothing is stored.
	''' </summary>
	Private Sub Chord_Location_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Chord_Location_Bar.Scroll

        Dim k As Integer
        ' Any runtime error, such as an index outside Theta_Slope or Circle_Theta, skips the edit
        ' and its convergence step but still refreshes the bars and drawings.
        On Error GoTo Dont_Do_Scroll

        If mnuUpper.Checked = True Then
            ' The upper bar runs backwards, so position 0 gives k = 47 and position 10 gives k =
            ' 37.
            k = 47 - eventArgs.NewValue

            'Do front terminus bar movement

            If First.Checked Then
                ' Upper rows stay strictly increasing from row 1 to row 6. Row 6 has no upper
                ' neighbour, so only row 5 bounds it.
                If k > Theta_Slope(5, Airfoil) Then
                    Theta_Slope(6, Airfoil) = k
                Else
                    ' A rejected move leaves Theta_Slope(6) as it was; only the label uses this
                    ' clamped k.
                    k = Theta_Slope(5, Airfoil) + 1
                End If
            ElseIf Second.Checked Then
                ' Example: with Theta_Slope(4) = 20 and Theta_Slope(6) = 30, k = 30 is rejected
                ' and shown as 29, and k = 20 is shown as 21.
                If k > Theta_Slope(4, Airfoil) And k < Theta_Slope(6, Airfoil) Then
                    Theta_Slope(5, Airfoil) = k
                Else
                    If k >= Theta_Slope(6, Airfoil) Then
                        k = Theta_Slope(6, Airfoil) - 1
                    Else
                        k = Theta_Slope(4, Airfoil) + 1
                    End If
                End If
            ElseIf Third.Checked Then
                If k > Theta_Slope(3, Airfoil) And k < Theta_Slope(5, Airfoil) Then
                    Theta_Slope(4, Airfoil) = k
                Else
                    If k >= Theta_Slope(5, Airfoil) Then
                        k = Theta_Slope(5, Airfoil) - 1
                    Else
                        k = Theta_Slope(3, Airfoil) + 1
                    End If
                End If
            ElseIf Forth.Checked Then
                If k > Theta_Slope(2, Airfoil) And k < Theta_Slope(4, Airfoil) Then
                    Theta_Slope(3, Airfoil) = k
                Else
                    If k >= Theta_Slope(4, Airfoil) Then
                        k = Theta_Slope(4, Airfoil) - 1
                    Else
                        k = Theta_Slope(2, Airfoil) + 1
                    End If
                End If
            ElseIf Fifth.Checked Then
                If k > Theta_Slope(1, Airfoil) And k < Theta_Slope(3, Airfoil) Then
                    Theta_Slope(2, Airfoil) = k
                Else
                    If k >= Theta_Slope(3, Airfoil) Then
                        k = Theta_Slope(3, Airfoil) - 1
                    Else
                        k = Theta_Slope(1, Airfoil) + 1
                    End If
                End If
            Else

                'Do recovery terminus bar movement

                If k < Theta_Slope(2, Airfoil) Then
                    ' Row 1 is the last upper point and is bounded only by row 2.
                    Theta_Slope(1, Airfoil) = k
                Else
                    k = Theta_Slope(2, Airfoil) - 1
                End If
            End If
        Else
            ' The lower bar runs forwards from index 45, so position 0 gives k = 45 and position
            ' 10 gives k = 55.
            k = 45 + eventArgs.NewValue

            'Do front terminus bar movement

            If First.Checked Then
                ' Lower rows stay strictly increasing from row 7 to row 12, mirroring the upper
                ' ordering with the button order reversed.
                If k < Theta_Slope(8, Airfoil) Then
                    Theta_Slope(7, Airfoil) = k
                Else
                    k = Theta_Slope(8, Airfoil) - 1
                End If
            ElseIf Second.Checked Then
                If k < Theta_Slope(9, Airfoil) And k > Theta_Slope(7, Airfoil) Then
                    Theta_Slope(8, Airfoil) = k
                Else
                    If k <= Theta_Slope(7, Airfoil) Then
                        k = Theta_Slope(7, Airfoil) + 1
                    Else
                        k = Theta_Slope(9, Airfoil) - 1
                    End If
                End If
            ElseIf Third.Checked Then
                If k < Theta_Slope(10, Airfoil) And k > Theta_Slope(8, Airfoil) Then
                    Theta_Slope(9, Airfoil) = k
                Else
                    If k <= Theta_Slope(8, Airfoil) Then
                        k = Theta_Slope(8, Airfoil) + 1
                    Else
                        k = Theta_Slope(10, Airfoil) - 1
                    End If
                End If
            ElseIf Forth.Checked Then
                If k < Theta_Slope(11, Airfoil) And k > Theta_Slope(9, Airfoil) Then
                    Theta_Slope(10, Airfoil) = k
                Else
                    If k <= Theta_Slope(9, Airfoil) Then
                        k = Theta_Slope(9, Airfoil) + 1
                    Else
                        k = Theta_Slope(11, Airfoil) - 1
                    End If
                End If
            ElseIf Fifth.Checked Then
                If k < Theta_Slope(12, Airfoil) And k > Theta_Slope(10, Airfoil) Then
                    Theta_Slope(11, Airfoil) = k
                Else
                    If k <= Theta_Slope(10, Airfoil) Then
                        k = Theta_Slope(10, Airfoil) + 1
                    Else
                        k = Theta_Slope(12, Airfoil) - 1
                    End If
                End If
            Else

                'Do recovery terminus bar movement

                If k > Theta_Slope(11, Airfoil) Then
                    ' Row 12 is bounded only by row 11 and has no upper limit here.
                    Theta_Slope(12, Airfoil) = k
                Else
                    k = Theta_Slope(11, Airfoil) + 1
                End If
            End If
        End If

        ' The chord fraction is (1 + cos θ) / 2, so θ = 0 shows 1.000, θ = π/2 shows 0.500 and θ =
        ' π shows 0.000.
        Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(k))) / 2, 3)

        ' This step and the modified flag run only when no error was raised above.
        Satisfy_Convergence()

        Modified_Airfoil_Flag = True
' Normal flow also falls through this label, so the refresh below runs after every scroll.
Dont_Do_Scroll:
        ' Update_Bars runs before Create_Airfoil, so the shape is rebuilt only after the bars are
        ' refreshed.
        Update_Bars()

        If ContinuousDisplay_Option = True Then Create_Airfoil()


        Velocity_Draw()

    End Sub
    ''' <summary>
    ''' Switches editing to the lower surface (rows 7 to 12) without touching any stored point.
    ''' </summary>
    Public Sub mnuLower_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLower.Click
        Dim Temp1, Temp2 As Boolean

        ' The segment-control flags are saved so that whatever Update_Bars does to them is undone
        ' afterwards.
        Temp1 = Front_Control
        Temp2 = Recovery_Control

        On Error GoTo Dont_Do_Command

        mnuUpper.Checked = False
        mnuLower.Checked = True

Dont_Do_Command:

        Update_Bars()

        ' The flags are restored even when an error jumped to the label.
        Front_Control = Temp1
        Recovery_Control = Temp2

        Velocity_Draw()

    End Sub
	
	''' <summary>
	''' Leading- and trailing-edge adjust are exclusive. Only the trailing choice sets
	''' TrailingEdgeAdjust_Option; the leading choice clears it.
	''' </summary>
	Public Sub mnuLeadingEdgeAdjust_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLeadingEdgeAdjust.Click
		On Error GoTo Dont_Do_Command
		
		mnuTrailingEdgeAdjust.Checked = False
		TrailingEdgeAdjust_Option = False
		mnuLeadingEdgeAdjust.Checked = True
Dont_Do_Command: 
		
	End Sub
	
	Public Sub mnuTrailingEdgeAdjust_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTrailingEdgeAdjust.Click
		On Error GoTo Dont_Do_Command
		
		mnuTrailingEdgeAdjust.Checked = True
		TrailingEdgeAdjust_Option = True
		mnuLeadingEdgeAdjust.Checked = False
Dont_Do_Command: 
		
	End Sub
	
	''' <summary>
	''' Toggles symmetric creation. Turning it on forces upper-surface editing and calls
	''' Symmetric_Option_Selected before convergence.
	''' </summary>
	Public Sub mnuSymmetric_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSymmetric.Click
		On Error GoTo Dont_Do_Command
		
		If mnuSymmetric.Checked = True Then
			mnuSymmetric.Checked = False
			Symmetric_Create_Option = False
		Else
			mnuSymmetric.Checked = True
			Symmetric_Create_Option = True
			
			' Only the upper check mark is set here; mnuLower's check is left as it was.
			If mnuUpper.Checked = False Then
				mnuUpper.Checked = True
				
			End If
			
			Symmetric_Option_Selected()
		End If
		
		' Convergence and the modified flag run on both the on and the off toggle.
		Satisfy_Convergence()
		
		Modified_Airfoil_Flag = True
Dont_Do_Command: 
		
		Update_Bars()
		
		If ContinuousDisplay_Option = True Then Create_Airfoil()
		
		Velocity_Draw()
	End Sub
	
	''' <summary>
	''' Only flips the flag that the scroll and symmetric handlers read before calling
	''' Create_Airfoil; it draws nothing itself.
	''' </summary>
	Public Sub mnuContinuousDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuContinuousDisplay.Click
		On Error GoTo Dont_Do_Command
		
		If mnuContinuousDisplay.Checked = True Then
			mnuContinuousDisplay.Checked = False
			ContinuousDisplay_Option = False
		Else
			
			mnuContinuousDisplay.Checked = True
			ContinuousDisplay_Option = True
		End If
Dont_Do_Command: 
		
	End Sub
	
	''' <summary>
	''' Only flips the flag that makes Slope_Bar_Change keep neighbouring slopes ordered; it changes
	''' no stored slopes itself.
	''' </summary>
	Public Sub mnuContinuousSlope_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuContinuousSlope.Click
		On Error GoTo Dont_Do_Command
		
		If mnuContinuousSlope.Checked = True Then
			mnuContinuousSlope.Checked = False
			ContinuousSlope_Option = False
		Else
			
			mnuContinuousSlope.Checked = True
			ContinuousSlope_Option = True
		End If
Dont_Do_Command: 
		
	End Sub
	
	''' <summary>
	''' Switches editing to the upper surface (rows 1 to 6) and keeps the segment-control flags as
	''' they were before Update_Bars.
	''' </summary>
	Public Sub mnuUpper_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpper.Click
		Dim Temp1, Temp2 As Boolean
		
		Temp1 = Front_Control
		Temp2 = Recovery_Control
		
		On Error GoTo Dont_Do_Command
		
		mnuUpper.Checked = True
		mnuLower.Checked = False
		
Dont_Do_Command: 
		
		Update_Bars()
		
		Front_Control = Temp1
		Recovery_Control = Temp2
		
		Velocity_Draw()
	End Sub
	
	''' <summary>
	''' Turns the slope bar position into a slope value, stores it in the row matching the checked
	''' button and surface, and, when continuous slope is on, pushes the neighbouring rows so the
	''' values stay in order.
	''' </summary>
	Private Sub Slope_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Slope_Bar.Scroll
		Dim Slope_On, Count As Integer
		Dim Slope_Ex As Double
		
		On Error GoTo Dont_Do_Scroll
		
		If mnuUpper.Checked = True Then
			' The displayed Cl works out to (8000 - NewValue) / 1000, so position 7000 gives Cl
			' 1.000 and 8000 gives 0.000. Slope_Ex is that Cl scaled by Degree / 0.10966227.
			Slope_Ex = Degree * (8000 - eventArgs.NewValue) / 109.66227
			
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope_Ex / Degree, 3)
			
			' The buttons map to the same rows as in the chord bar: First is row 6 on the upper
			' surface and row 7 on the lower.
			If First.Checked = True Then
				Slope_On = 6
			ElseIf Second.Checked = True Then 
				Slope_On = 5
			ElseIf Third.Checked = True Then 
				Slope_On = 4
			ElseIf Forth.Checked = True Then 
				Slope_On = 3
			ElseIf Fifth.Checked = True Then 
				Slope_On = 2
			Else
				Slope_On = 1
			End If
			
			Slope(Slope_On, Airfoil) = Slope_Ex
			
			' Keeps upper slopes non-decreasing from row 1 toward row 6 around the edited row.
			If ContinuousSlope_Option = True Then
				' Rows above the edit are raised to at least the new value. Example with rows 1 to
				' 6 = 2,3,4,5,6,7: setting row 3 to 6 raises rows 4 and 5 to 6 and leaves row 6 at
				' 7.
				For Count = Slope_On + 1 To 6
					If Slope(Count, Airfoil) < Slope(Slope_On, Airfoil) Then Slope(Count, Airfoil) = Slope(Slope_On, Airfoil)
				Next Count
				' Rows below are lowered step by step toward the edit. Example: setting row 3 to 1
				' in 2,3,4,... lowers row 2 from 3 to 1 and then row 1 from 2 to 1.
				For Count = Slope_On - 1 To 1 Step -1
					If Slope(Count, Airfoil) > Slope(Count + 1, Airfoil) Then Slope(Count, Airfoil) = Slope(Count + 1, Airfoil)
				Next Count
			End If
		Else
			' Same conversion as the upper surface; only the row numbering differs.
			Slope_Ex = Degree * (8000 - eventArgs.NewValue) / 109.66227
			
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope_Ex / Degree, 3)
			
			' Lower rows run forward from row 7 for First to row 12 for Sixth.
			If First.Checked = True Then
				Slope_On = 7
			ElseIf Second.Checked = True Then 
				Slope_On = 8
			ElseIf Third.Checked = True Then 
				Slope_On = 9
			ElseIf Forth.Checked = True Then 
				Slope_On = 10
			ElseIf Fifth.Checked = True Then 
				Slope_On = 11
			Else
				Slope_On = 12
			End If
			
			Slope(Slope_On, Airfoil) = Slope_Ex
			
			If ContinuousSlope_Option = True Then
				' Rows from 7 up to the edit are lowered to at most the new value, keeping lower
				' slopes non-decreasing in row order.
				For Count = Slope_On - 1 To 7 Step -1
					If Slope(Count, Airfoil) > Slope(Slope_On, Airfoil) Then Slope(Count, Airfoil) = Slope(Slope_On, Airfoil)
				Next Count
				' Rows after the edit are raised in a chain, each to at least the row before it.
				For Count = Slope_On + 1 To 12
					If Slope(Count, Airfoil) < Slope(Count - 1, Airfoil) Then Slope(Count, Airfoil) = Slope(Count - 1, Airfoil)
				Next Count
			End If
		End If
		
		Satisfy_Convergence()
		
		Modified_Airfoil_Flag = True
Dont_Do_Scroll: 
		
		Update_Bars()
		
		If ContinuousDisplay_Option = True Then Create_Airfoil()
		
		Velocity_Draw()
	End Sub
	
	''' <summary>
	''' Selects a segment and loads its stored chord index and slope into the two bars and labels.
	''' Setting Value in code does not raise the Scroll event, so the stored row is not rewritten.
	''' </summary>
	Private Sub First_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles First.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			' This is the inverse of k = 47 - NewValue, so Theta_Slope(6) = 40 puts the bar at 7.
			Chord_Location_Bar.Value = 47 - Theta_Slope(6, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(6, Airfoil)))) / 2, 3)

			' This is the inverse of the Slope_Ex formula. A value outside the bar's range throws
			' and jumps to the label, which skips Velocity_Draw.
			Slope_Bar.Value = 8000 - 109.66227 * Slope(6, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(6, Airfoil) / Degree, 3)
		Else
			' This is the inverse of k = 45 + NewValue, so Theta_Slope(7) = 50 puts the bar at 5.
			Chord_Location_Bar.Value = Theta_Slope(7, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(7, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(7, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(7, Airfoil) / Degree, 3)
		End If
		
		' This runs only if every bar assignment above succeeded.
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
	
	Private Sub Second_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Second.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			Chord_Location_Bar.Value = 47 - Theta_Slope(5, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(5, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(5, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(5, Airfoil) / Degree, 3)
		Else
			Chord_Location_Bar.Value = Theta_Slope(8, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(8, Airfoil)))) / 2, 3)
			
			' Str turns the number into text, which Option Strict Off converts back into the bar's
			' Integer value.
			Slope_Bar.Value = Str(8000 - 109.66227 * Slope(8, Airfoil) / Degree)
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(8, Airfoil) / Degree, 3)
		End If
		
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
	
	Private Sub Third_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Third.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			Chord_Location_Bar.Value = 47 - Theta_Slope(4, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(4, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(4, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(4, Airfoil) / Degree, 3)
		Else
			Chord_Location_Bar.Value = Theta_Slope(9, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(9, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(9, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(9, Airfoil) / Degree, 3)
		End If
		
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
	
	Private Sub Forth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Forth.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			Chord_Location_Bar.Value = 47 - Theta_Slope(3, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(3, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = Str(8000 - 109.66227 * Slope(3, Airfoil) / Degree)
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(3, Airfoil) / Degree, 3)
		Else
			Chord_Location_Bar.Value = Theta_Slope(10, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(10, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = Str(8000 - 109.66227 * Slope(10, Airfoil) / Degree)
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(10, Airfoil) / Degree, 3)
		End If
		
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
	
	Private Sub Fifth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fifth.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			Chord_Location_Bar.Value = 47 - Theta_Slope(2, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(2, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(2, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(2, Airfoil) / Degree, 3)
		Else
			Chord_Location_Bar.Value = Theta_Slope(11, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(11, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(11, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(11, Airfoil) / Degree, 3)
		End If
		
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
	
	''' <summary>
	''' Selects the last segment, which maps to row 1 on the upper surface and row 12 on the lower,
	''' and sets the control flags the same way as the other five buttons.
	''' </summary>
	Private Sub Sixth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sixth.Click
		On Error GoTo Dont_Do_Command
		
		Front_Control = True
		Recovery_Control = False
		
		If mnuUpper.Checked = True Then
			Chord_Location_Bar.Value = 47 - Theta_Slope(1, Airfoil)
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(1, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = Str(8000 - 109.66227 * Slope(1, Airfoil) / Degree)
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(1, Airfoil) / Degree, 3)
		Else
			' Row 12 uses the same 45 offset as the other lower rows.
			Chord_Location_Bar.Value = Theta_Slope(12, Airfoil) - 45
			Chord_X.Text = "Chord Location: " & FormatNumber((1 + Math.Cos(Circle_Theta(Theta_Slope(12, Airfoil)))) / 2, 3)
			
			Slope_Bar.Value = 8000 - 109.66227 * Slope(12, Airfoil) / Degree
			Slope_Degree.Text = "Design Cl: " & FormatNumber(0.10966227 * Slope(12, Airfoil) / Degree, 3)
		End If
		
		Velocity_Draw()
Dont_Do_Command: 
	End Sub
End Class
