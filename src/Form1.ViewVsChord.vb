' Builds a plain-text report of the current airfoil's pressure coefficient, surface velocity and,
' when viscous mode is on, boundary-layer thickness against chord position, and shows it in the
' modal frmResults window. The click handler samples the three distributions with Interpolate_2
' and the summary values with Interpolate_1, then writes a header block. It finds the point where
' the X coordinates stop falling and walks outward from it in both directions, so that each row
' pairs an upper-surface point with a lower-surface point. The finished text passes through the
' clipboard into frmResults.Text1, and Display redraws the main form after the dialog closes.
Option Strict Off
Option Explicit On
Partial Friend Class Form1

    Inherits System.Windows.Forms.Form
	Sub mnuViewvsChord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewvsChord.Click
		
		Dim Angle_of_Attack As Double
        Dim Free_Stream_Velocity As Double
        Dim Interval As Integer
        Dim Mach_Number As Double
        Dim Point1 As Integer
        Dim Point2 As Integer
        Dim String1 As String
		Dim String2 As String
		Dim Decimal_Point As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        Dim Text_Format As String

        ' These arrays have 2*N slots but are filled only from index 1 to 2N-1. The table reads
        ' only odd slots (2*Point-1), so slot 0 and the even slots never reach the output.
        Dim Velocity_Destination(2 * Foil_Data_Count(Airfoil) - 1) As Double
        Dim Velocity(2 * Foil_Data_Count(Airfoil) - 1) As Double
        Dim Boundary_Layer_Thickness(2 * Foil_Data_Count(Airfoil) - 1) As Double

        
        ' Any runtime error below, including an out-of-range array index, goes to the message box
        ' at the end, and frmResults is not shown.
        On Error GoTo Error_Handler
        If FullRegistrationFlag Or StudentRegistrationFlag Or LimitedRegistrationFlag Then
            frmResults.mnuPrint.Enabled = True
        Else
            frmResults.mnuPrint.Enabled = False
        End If

        ' With no data points there is nothing to tabulate. This exit comes before any clipboard
        ' or window changes.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub


        
		' The clipboard image has to be read here, before the clipboard is cleared further down.
		Big_Picture.Image = My.Computer.Clipboard.GetImage
		Me.Refresh()
		
		
		For Interval = 1 To 2 * Foil_Data_Count(Airfoil) - 1

            Velocity_Destination(Interval) = Interpolate_2(Interval, Airfoil, "Press_Coef")

		Next Interval
		
		For Interval = 1 To 2 * Foil_Data_Count(Airfoil) - 1

            Velocity(Interval) = Interpolate_2(Interval, Airfoil, "Velocity")

		Next Interval
		
		If mnuViscous.Checked Then
			For Interval = 1 To 2 * Foil_Data_Count(Airfoil) - 1

                Boundary_Layer_Thickness(Interval) = Interpolate_2(Interval, Airfoil, "Boundary_Thickness")

            Next Interval
        End If


        frmResults.Top = Me.Top + 20
		frmResults.Left = Me.Left + 20
		frmResults.Height = (Me.Height - 60)
        ' Width comes from the main form's height in an 8.5:11 ratio. For example, Me.Height =
        ' 1100 gives a width of 850 and a height of 1040.
        frmResults.Width = 8.5 * Me.Height / 11.0# 

        My.Computer.Clipboard.Clear()
        Text_Format = ""
		
		String1 = vbCrLf & Space(2) & Header(Airfoil) & vbCrLf
        String1 = String1 & Space(2) & "Chord: " & FormatNumber(Chord(Airfoil), 2) & " ft  " & FormatNumber(Chord(Airfoil) * 0.3048#, 2) & " m" & vbCrLf

        Free_Stream_Velocity = Interpolate_1(Airfoil, "Free_Stream")

        String1 = String1 & Space(2) & "Free stream velocity: " & FormatNumber(Free_Stream_Velocity, 3) & " ft/sec  " & FormatNumber(Free_Stream_Velocity * 0.3048#, 3) & " m/sec" & vbCrLf

        If mnuWing.Checked Then

            If Airfoil = 0 Then
                ' The root incidence is the negated washout in degrees. The other sections also
                ' report their washout as a difference from the root, Washout(0).
                String1 = String1 & Space(2) & "Root Incidence: " & FormatNumber(-Washout(Airfoil) / Degree, 2) & " Degrees relative to the fuselage"
            Else
                If Airfoil = 1 Then
                    String1 = String1 & Space(2) & "MAC Washout: "
                Else
                    String1 = String1 & Space(2) & "Tip Washout: "
                End If

                String1 = String1 & FormatNumber((Washout(Airfoil) - Washout(0)) / Degree, 2) & " Degrees relative to the Root Chord" & vbCrLf
                String1 = String1 & Space(2) & "Incidence: " & FormatNumber(-Washout(Airfoil) / Degree, 2) & " Degrees relative to the fuselage"

            End If

            String1 = String1 & vbCrLf & Space(2) & "(Alpha represents the angle of attack of the fuselage)" & vbCrLf

        End If
        Text_Format = Text_Format & String1 & vbCrLf
        
        ' Reynolds and Mach share one line when both modes are on.
        If mnuViscous.Checked Or mnuKarmanTsien.Checked Then
            String1 = Space(2)
            If mnuViscous.Checked Then
                Free_Stream_Velocity = Interpolate_1(Airfoil, "Reynolds")
                String1 = String1 & "Reynolds Number: " & FormatNumber(Free_Stream_Velocity, 0) & Space(3)
            End If


            If mnuKarmanTsien.Checked = True Then
                ' The value is read again because the Reynolds branch above may have overwritten
                ' Free_Stream_Velocity.
                Free_Stream_Velocity = Interpolate_1(Airfoil, "Free_Stream")
                ' The denominator depends only on MSL, so the printed Mach number changes with
                ' altitude for a fixed velocity.
                Mach_Number = Free_Stream_Velocity / ((2403.0835 * (59.0# - 0.00356616 * MSL + 459.688)) ^ 0.5)

                String1 = String1 & "Mach Number: " & FormatNumber(Mach_Number, 3)
            End If
            Text_Format = Text_Format & String1 & vbCrLf

        End If

        If mnuViscous.Checked Then
            If Roughness <> 0.0# Then
                String1 = Space(2) & "Surface roughness factor " & FormatNumber(Roughness, 1)
                Text_Format = Text_Format & String1 & vbCrLf
            End If
            
            ' A transition value of 1 or more is left out of the report. Each shown value is
            ' printed as x/c and also scaled by the chord into feet and metres.
            If Lower_LaminarTurbulent_Transition < 1.0# Or Upper_LaminarTurbulent_Transition < 1.0# Then 


                If Lower_LaminarTurbulent_Transition < 1.0# Then
                    String1 = Space(2) & "Lower surface transition at " & FormatNumber(Lower_LaminarTurbulent_Transition, 2) & " x/c (" & FormatNumber(Lower_LaminarTurbulent_Transition * Chord(Airfoil), 2) & " ft, " & FormatNumber(Lower_LaminarTurbulent_Transition * Chord(Airfoil) * 0.3048#, 2) & " m)" & vbCrLf
                    Text_Format = Text_Format & String1

                End If

                If Upper_LaminarTurbulent_Transition < 1.0# Then
                    String1 = Space(2) & "Upper surface transition at " & FormatNumber(Upper_LaminarTurbulent_Transition, 2) & " x/c (" & FormatNumber(Upper_LaminarTurbulent_Transition * Chord(Airfoil), 2) & " ft, " & FormatNumber(Upper_LaminarTurbulent_Transition * Chord(Airfoil) * 0.3048#, 2) & " m)" & vbCrLf
                    Text_Format = Text_Format & String1
                End If

            End If
        End If
        
		String1 = Space(2) & "Angle of Attack: " & FormatNumber(A_O_A / Degree, 2) & " Degrees"
        Text_Format = Text_Format & String1 & vbCrLf
		
		' Angle_of_Attack is reused here only as scratch storage for the lift, drag and pitch
		' coefficients.
		Angle_of_Attack = Interpolate_1(Airfoil, "Lift_Coef")
		String1 = Space(2) & "Lift Coefficient: " & FormatNumber(Angle_of_Attack, 3)
        If mnuViscous.Checked Then

            Angle_of_Attack = Interpolate_1(Airfoil, "Drag_Coef")
            String1 = String1 & "   Drag Coefficient: " & FormatNumber(Angle_of_Attack, 4)

        End If
        Angle_of_Attack = Interpolate_1(Airfoil, "Pitch_Mom_25")
        String1 = String1 & "   Pitch Coefficient: " & FormatNumber(Angle_of_Attack, 3)
        Text_Format = Text_Format & String1 & vbCrLf
		
        String1 = Space(2) & "Angle of Zero Lift: " & FormatNumber(Zero_Lift(Airfoil), 3)

		If mnuWing.Checked And Airfoil > 0 Then
			
			String1 = String1 & " (including " & FormatNumber(Washout(Airfoil) / Degree, 3) & " degrees washout)"
			
		End If
		Text_Format = Text_Format & String1 & vbCrLf
		
		
		String1 = Space(2) & "Aerodynamic Center: x/c= " & FormatNumber(Cm0_X(Airfoil), 4) & "  y/c= " & FormatNumber(Cm0_Y(Airfoil), 4)
		String1 = String1 & "   Pitch Coefficient: " & FormatNumber(Pitch_Mom_0(Airfoil), 3)
		
		Text_Format = Text_Format & String1 & vbCrLf & vbCrLf
		
		' Interval moves forward while X keeps falling and stops at the first point that is not
		' lower than its predecessor. Interval-1 is then the end of the falling run. For example,
		' X = 0.5, 0.2, -0.5, 0.2 stops at Interval = 4, which gives a start point of 3.
		Interval = 2
		Do While Air_Foil_Data_X(Interval, Airfoil) < Air_Foil_Data_X(Interval - 1, Airfoil)
            Interval = Interval + 1
        Loop
		
		' Both columns start from the same point. Point1 then walks forward to Foil_Data_Count and
		' Point2 walks backward to 1.
		Point1 = Interval - 1
		Point2 = Interval - 1
		
		' The viscous header adds a Boundary Thickness column to each side and widens the gap
		' between the two halves.
		If mnuViscous.Checked Then
			
			String1 = Space(2) & "Upper Surface" & Space(46) & "Lower Surface"
			
			Text_Format = Text_Format & String1 & vbCrLf & vbCrLf
			
			String1 = Space(27) & "Surface" & Space(7) & "Press" & Space(4) & "Boundary" & Space(28) & "Surface" & Space(7) & "Press" & Space(4) & "Boundary"
			
			Text_Format = Text_Format & String1 & vbCrLf
			
			
			String1 = Space(5) & "X" & Space(8) & "Y" & Space(11) & "Velocity" & Space(7) & "Coeff" & Space(3) & "Thickness" & Space(6) & "X" & Space(8) & "Y" & Space(11) & "Velocity" & Space(7) & "Coeff" & Space(3) & "Thickness"
			
			Text_Format = Text_Format & String1 & vbCrLf
			
			String1 = Space(3) & "(x/c)" & Space(4) & "(y/c)" & Space(3) & "(ft/sec)" & Space(3) & "(m/sec)" & Space(13) & "(x/c)" & Space(6) & "(x/c)" & Space(4) & "(y/c)" & Space(3) & "(ft/sec)" & Space(3) & "(m/sec)" & Space(13) & "(x/c)"
			
			Text_Format = Text_Format & String1 & vbCrLf
			
		Else
			
			String1 = Space(2) & "Upper Surface" & Space(36) & "Lower Surface"
			Text_Format = Text_Format & String1 & vbCrLf
			
			String1 = Space(27) & "Surface" & Space(7) & "Press" & Space(30) & "Surface" & Space(7) & "Press"
			Text_Format = Text_Format & String1 & vbCrLf
			
	
			String1 = Space(5) & "X" & Space(8) & "Y" & Space(11) & "Velocity" & Space(7) & "Coeff" & Space(8) & "X" & Space(8) & "Y" & Space(11) & "Velocity" & Space(7) & "Coeff"
			Text_Format = Text_Format & String1 & vbCrLf
			
			String1 = Space(3) & "(x/c)" & Space(4) & "(y/c)" & Space(3) & "(ft/sec)" & Space(3) & "(m/sec)" & Space(14) & "(x/c)" & Space(4) & "(y/c)" & Space(3) & "(ft/sec)" & Space(3) & "(m/sec)"
			Text_Format = Text_Format & String1 & vbCrLf
			
		End If
		
		' Rows continue until both walks are exhausted. When one side has more points, its partner
		' column is filled with blanks.
		Do While Point1 <= Foil_Data_Count(Airfoil) Or Point2 >= 1
			
			If Point1 <= Foil_Data_Count(Airfoil) Then
				
				' Dividing by the chord and adding 0.5 shifts the coordinate, so a stored X of
				' -Chord/2 prints as 0.00000.
				String2 = FormatNumber(Air_Foil_Data_X(Point1, Airfoil) / Chord(Airfoil) + 0.5, 5)
				String1 = Space(2) & String2 & Space(1)
				
				
				String2 = FormatNumber(Air_Foil_Data_Y(Point1, Airfoil) / Chord(Airfoil), 5)
				
				' A space takes the place of a missing minus sign, so positive and negative values
				' line up.
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(Velocity(2 * Point1 - 1), 3)
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				' Left padding moves the culture's decimal separator to column 6. For example, "
				' 12.345" has its separator at 4 and gets two spaces. The InStr > 0 test stops the
				' loop when the formatted text has no separator.
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 6
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(0.3048# * Velocity(2 * Point1 - 1), 3)
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 6
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(1)
				
				' Pressure coefficients are aligned on column 4 instead of 6. Negative values get
				' no extra sign space here.
				String2 = FormatNumber(Velocity_Destination(2 * Point1 - 1), 3)
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 4
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(2)
				
				If mnuViscous.Checked Then
					' Thickness is printed as a fraction of the chord with eight decimals.
					String2 = FormatNumber(Boundary_Layer_Thickness(2 * Point1 - 1) / Chord(Airfoil), 8)
					String1 = String1 & String2
				End If
			Else
				
				' This blank run keeps the lower-surface columns under their headings once the
				' upper side is exhausted. It is 10 characters wider when the thickness column is
				' present.
				String1 = Space(48)
				If mnuViscous.Checked Then
					String1 = String1 & Space(10)
				End If
				
			End If
			
			String1 = String1 & Space(3)
			
			If Point2 >= 1 Then
				
				' This mirrors the upper-surface formatting above, using Point2. The result is
				' appended after the three-space gap.
				String2 = FormatNumber(Air_Foil_Data_X(Point2, Airfoil) / Chord(Airfoil) + 0.5, 5)
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(Air_Foil_Data_Y(Point2, Airfoil) / Chord(Airfoil), 5)
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(Velocity(2 * Point2 - 1), 3)
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 6
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(0.3048# * Velocity(2 * Point2 - 1), 3)
				If Mid(String2, 1, 1) <> "-" Then String2 = " " & String2
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 6
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(1)
				
				String2 = FormatNumber(Velocity_Destination(2 * Point2 - 1), 3)
				Do While InStr(String2, Decimal_Point) > 0 AndAlso InStr(String2, Decimal_Point) < 4
					String2 = " " & String2
				Loop 
				String1 = String1 & String2 & Space(2)
				
				If mnuViscous.Checked Then
					String2 = FormatNumber(Boundary_Layer_Thickness(2 * Point2 - 1) / Chord(Airfoil), 8)
					String1 = String1 & String2
				End If
				
			End If
			
			' The two indices move apart by one point per row, so each row pairs points at equal
			' steps from the start point.
			Point1 = Point1 + 1
			Point2 = Point2 - 1
			Text_Format = Text_Format & String1 & vbCrLf
		Loop 

		String1 = vbCrLf & vbCrLf
		
		Text_Format = Text_Format & String1 & vbCrLf
		
		' The finished text goes through the clipboard and is read back into the results text box.
		My.Computer.Clipboard.SetText(Text_Format)
		frmResults.Text1.Text = My.Computer.Clipboard.GetText
		
		Me.Refresh()
		Big_Picture.Refresh()
		
        ' ShowDialog blocks, so the redraw and the clipboard clear below run only after the
        ' results window closes.
        frmResults.ShowDialog()
		
		Me.Refresh()
		Display()
		
        ' Clearing here removes the report text that was placed on the clipboard above.
        My.Computer.Clipboard.Clear()
        Exit Sub
		
Error_Handler: 
		' Only the error number is reported. Execution leaves the handler without showing the
		' results.
		MsgBox("Error number " & Str(Err.Number) & _
		" has occured in the mnuViewvsChord_Click subroutine." & vbCrLf & "Please report all errors to errors@software-support.example")
		
        Exit Sub

    End Sub

End Class
