' Draws a readout at the cursor over an airfoil chart, and maps a clicked pixel to the nearest
' stored airfoil point. The readout converts the cursor's horizontal position into a chord
' station. It then finds the two profile points that bracket that station on each side of the
' minimum-X point and interpolates height, velocity and, optionally, boundary layer thickness
' between them. The form-level arrays Air_Foil_Profile_X/Y, Chord and Foil_Data_Count are shared
' by both routines. The readout also writes VelPlot and BL_Thickness entries at the bracketing
' indexes as a side effect.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Microsoft.Win32


Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Builds one multi-line string for the cursor's chord station, sizes a box from the counted
	''' lines, and draws it between two halves of a vertical cursor line on the late-bound
	''' drawingBuffer.Graphics.
	''' </summary>
	Private Sub SurfaceVelocityResultsDisplay(ByRef drawingBuffer As Object)
		
		Dim Invisc_Layer_Thickness, Viscous_Layer_Thickness As Double
		
		Dim TextBrush As New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 0, 0))
		Dim LinePen As New System.Drawing.Pen(Color.FromArgb(255, 128, 0, 0))
		
		Dim Line_Location, Line_Counter, Line_Bottom_Z, Line_Top_Z, Line_Search_Counter As Integer
		Dim ResultString As String
		Dim FoilLower, FoilUpper As Integer
		
		Dim TextFont As New System.Drawing.Font("Arial", 8)
		Dim TextFormat As New System.Drawing.StringFormat
		Dim ResultRectangle As System.Drawing.Rectangle
		
		Dim Chord_Position, Critical_Gamma_Percent, CriticalGamma, CriticalLayer, LowerGamma, LowerLayer As Double
		
		TextFormat.Alignment = StringAlignment.Center
		LinePen.Width = Parameter_Screen_Thin_Width
		
		' Speed divides every interpolated velocity below, so the results are ratios to the free
		' stream value.
		Speed = Interpolate_1(Airfoil, "Free_Stream")
		
		' Cursor offset as a percentage of the plotted chord span, for example MouseX 200 between
		' 100 and 500 gives 25%.
		Critical_Gamma_Percent = 100 * (MouseX - X1Mouse) / (X2Mouse - X1Mouse)
		
		ResultString = "Chord Location: " & FormatNumber(Critical_Gamma_Percent, 1) & "%" & vbCrLf
		
		' Line_Counter counts the text lines in ResultString, so the box height and the gap in the
		' cursor line match the text.
		Line_Counter = 1
		
		'Find Top and bottom Results
		
		Chord_Position = (Critical_Gamma_Percent / 100 - 0.5) * Chord(Airfoil)
		
		' Profile X falls from index 1 to a minimum and then rises; this walk stops one past the
		' last falling step.
		Line_Search_Counter = 2
		Do While Air_Foil_Profile_X(Line_Search_Counter - 1, Airfoil) > Air_Foil_Profile_X(Line_Search_Counter, Airfoil)
			Line_Search_Counter = Line_Search_Counter + 1
		Loop
		
		' Stepping back leaves Line_Search_Counter on the minimum-X point, which splits the
		' profile into a falling half and a rising half.
		Line_Search_Counter = Line_Search_Counter - 1
		
		Line_Bottom_Z = Line_Search_Counter
		' The rising half runs from the minimum-X point to the last profile index, 2 *
		' Foil_Data_Count - 1.
		Line_Top_Z = 2 * Foil_Data_Count(Airfoil) - 1
		
        ' Bisection keeps X(Line_Bottom_Z) < Chord_Position <= X(Line_Top_Z) until the two indexes
        ' are adjacent.
        Do While Math.Abs(Line_Bottom_Z - Line_Top_Z) > 1

            Line_Location = CInt((Line_Bottom_Z + Line_Top_Z) / 2)

            If Air_Foil_Profile_X(Line_Location, Airfoil) < Chord_Position Then
                Line_Bottom_Z = Line_Location
            Else
                Line_Top_Z = Line_Location
            End If

        Loop

        VelPlot(Line_Bottom_Z) = Interpolate_2(Line_Bottom_Z, Airfoil, "Velocity")
        VelPlot(Line_Top_Z) = Interpolate_2(Line_Top_Z, Airfoil, "Velocity")

        ' Linear interpolation between the bracketing points; with X 0.1 and 0.3 and velocities
        ' 1.2 and 1.0, a station at 0.2 gives 1.1.
        CriticalLayer = Air_Foil_Profile_Y(Line_Bottom_Z, Airfoil) + (Air_Foil_Profile_Y(Line_Top_Z, Airfoil) - Air_Foil_Profile_Y(Line_Bottom_Z, Airfoil)) * (Chord_Position - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil)) / (Air_Foil_Profile_X(Line_Top_Z, Airfoil) - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil))
        CriticalGamma = VelPlot(Line_Bottom_Z) + (VelPlot(Line_Top_Z) - VelPlot(Line_Bottom_Z)) * (Chord_Position - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil)) / (Air_Foil_Profile_X(Line_Top_Z, Airfoil) - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil))

        ' Taking the absolute value drops the sign of the velocity, so the pressure coefficient
        ' below depends only on its magnitude.
        CriticalGamma = Math.Abs(CriticalGamma / Speed)
		
		' Same bisection on the falling half, started with the low-X end in FoilLower and index 1
		' in FoilUpper so the same comparison still works.
		FoilLower = Line_Search_Counter
		FoilUpper = 1
		
        Do While Math.Abs(FoilLower - FoilUpper) > 1

            Line_Location = CInt((FoilLower + FoilUpper) / 2)

            If Air_Foil_Profile_X(Line_Location, Airfoil) < Chord_Position Then
                FoilLower = Line_Location
            Else
                FoilUpper = Line_Location
            End If

        Loop

        VelPlot(FoilLower) = Interpolate_2(FoilLower, Airfoil, "Velocity")
        VelPlot(FoilUpper) = Interpolate_2(FoilUpper, Airfoil, "Velocity")

        LowerLayer = Air_Foil_Profile_Y(FoilLower, Airfoil) + (Air_Foil_Profile_Y(FoilUpper, Airfoil) - Air_Foil_Profile_Y(FoilLower, Airfoil)) * (Chord_Position - Air_Foil_Profile_X(FoilLower, Airfoil)) / (Air_Foil_Profile_X(FoilUpper, Airfoil) - Air_Foil_Profile_X(FoilLower, Airfoil))
        LowerGamma = VelPlot(FoilLower) + (VelPlot(FoilUpper) - VelPlot(FoilLower)) * (Chord_Position - Air_Foil_Profile_X(FoilLower, Airfoil)) / (Air_Foil_Profile_X(FoilUpper, Airfoil) - Air_Foil_Profile_X(FoilLower, Airfoil))

        LowerGamma = Math.Abs(LowerGamma / Speed)

        ' The chord is centred on zero, so adding 0.5 gives x/c; a normalised velocity of 1.1
        ' prints a pressure coefficient of 1 - 1.21 = -0.21.
        ResultString = ResultString & "x/c: " & FormatNumber((Chord_Position / Chord(Airfoil)) + 0.5, 3) & ", y/c: " & FormatNumber(CriticalLayer / Chord(Airfoil), 3) & vbCrLf & "Surface Velocity: " & FormatNumber(CriticalGamma, 3) & vbCrLf & "Pressure Coef: " & FormatNumber(1 - (CriticalGamma * CriticalGamma), 3) & vbCrLf

		' Adds three lines: position, velocity and pressure coefficient.
		Line_Counter = Line_Counter + 3
		
		If mnuViscous.Checked = True Then
			
			' Thickness is interpolated with the same bracketing indexes and weights as the
			' velocity, and only when mnuViscous is checked.
			BL_Thickness(Line_Bottom_Z) = Interpolate_2(Line_Bottom_Z, Airfoil, "Boundary_Thickness")
			BL_Thickness(Line_Top_Z) = Interpolate_2(Line_Top_Z, Airfoil, "Boundary_Thickness")
			
			Viscous_Layer_Thickness = BL_Thickness(Line_Bottom_Z) + (BL_Thickness(Line_Top_Z) - BL_Thickness(Line_Bottom_Z)) * (Chord_Position - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil)) / (Air_Foil_Profile_X(Line_Top_Z, Airfoil) - Air_Foil_Profile_X(Line_Bottom_Z, Airfoil))
			
			BL_Thickness(FoilLower) = Interpolate_2(FoilLower, Airfoil, "Boundary_Thickness")
			BL_Thickness(FoilUpper) = Interpolate_2(FoilUpper, Airfoil, "Boundary_Thickness")
			
			Invisc_Layer_Thickness = BL_Thickness(FoilLower) + (BL_Thickness(FoilUpper) - BL_Thickness(FoilLower)) * (Chord_Position - Air_Foil_Profile_X(FoilLower, Airfoil)) / (Air_Foil_Profile_X(FoilUpper, Airfoil) - Air_Foil_Profile_X(FoilLower, Airfoil))
			
			ResultString = ResultString & "BL Thickness: " & FormatNumber(Viscous_Layer_Thickness / Chord(Airfoil), 5) & vbCrLf
			Line_Counter = Line_Counter + 1
			
		End If
		
		' At 0% the station sits at the minimum-X point, where both halves meet, so only one block
		' is shown.
		If Critical_Gamma_Percent > 0.001 Then
			ResultString = ResultString & vbCrLf & vbCrLf & "x/c: " & FormatNumber((Chord_Position / Chord(Airfoil)) + 0.5, 3) & ", y/c: " & FormatNumber(LowerLayer / Chord(Airfoil), 3) & vbCrLf & "Surface Velocity: " & FormatNumber(LowerGamma, 3) & vbCrLf & "Pressure Coef: " & FormatNumber(1 - (LowerGamma * LowerGamma), 3) & vbCrLf
			' The two leading vbCrLf add a blank line, and the block adds three text lines, giving
			' five.
			Line_Counter = Line_Counter + 5
			
			If mnuViscous.Checked = True Then
				
				ResultString = ResultString & "BL Thickness: " & FormatNumber(Invisc_Layer_Thickness / Chord(Airfoil), 5) & vbCrLf
				Line_Counter = Line_Counter + 1
				
			End If
		End If
		
		
		' The box is 130 pixels wide and slides with the cursor fraction: at 0 its left edge is at
		' MouseX, at 0.5 it is centred, and at 1 its right edge is at MouseX.
		ResultRectangle = New System.Drawing.Rectangle(CInt(MouseX - 65 + (0.5 - ((MouseX - X1Mouse) / (X2Mouse - X1Mouse))) * 130), MouseY - CInt(Line_Counter * TextFont.GetHeight / 2), 130, CInt(Line_Counter * TextFont.GetHeight))

        ' When the box is drawn over the line, the line is split above and below it so the text
        ' stays readable.
        If Critical_Gamma_Percent > 0.001 Then

            drawingBuffer.Graphics.DrawLine(LinePen, MouseX, Y1Mouse, MouseX, MouseY - CInt(Line_Counter * TextFont.GetHeight / 2))
            drawingBuffer.Graphics.DrawLine(LinePen, MouseX, MouseY + CInt(Line_Counter * TextFont.GetHeight / 2), MouseX, Y2Mouse)

        Else

            drawingBuffer.Graphics.DrawLine(LinePen, MouseX, Y1Mouse, MouseX, Y2Mouse)

        End If

        drawingBuffer.Graphics.DrawString(ResultString, TextFont, TextBrush, ResultRectangle, TextFormat)

        ' Only the brush, pen, font and format created here are disposed; the buffer's Graphics is
        ' left to its owner.
        TextBrush.Dispose()
		LinePen.Dispose()
		TextFont.Dispose()
		TextFormat.Dispose()
		
	End Sub
	
	
	Private Sub AirfoilCoordinateSelected(ByRef X As Integer, ByRef Y As Integer, ByRef I As Integer)
		
		'This Finds out which Airfoil Panel Location was selected by the user
		
		On Error GoTo LocationNotFound
		
		Dim Z As Double
		Dim AddPoints As Boolean = False
		Dim NewI As Integer
		Dim temp_x, temp_y As Double
		Dim X1, Y1 As Double
		
		Dim MinZ As Double
		
		' Undoes the screen mapping: pixels are offset from the centre, scaled to chord units, and
		' Y is flipped because screen Y grows downward.
		X1 = (X - Center_X) * Chord(Airfoil) / Scale_Factor
		Y1 = (-Y + Center_Y) * Chord(Airfoil) / Scale_Factor
		
		
		' In the gamma, pressure and boundary graph modes, the click is rotated using -A_O_A
		' before the comparison.
		If mnuGraphGamma.Checked Or mnuGraphPressure.Checked Or mnuGraphBoundary.Checked Then
			
            temp_x = Y1 * Sin(-A_O_A) + X1 * Cos(-A_O_A)
            temp_y = Y1 * Cos(-A_O_A) - X1 * Sin(-A_O_A)
				
		Else
			
			temp_x = X1
			temp_y = Y1
			
			
		End If
		
        If mnuGraphPressure.Checked Or mnuGraphBoundary.Checked Then

            ' If the first and last points share a Y value, they are pushed 1e-10 apart during the
            ' search. When their X also match, a click just below then picks index 1 and one just
            ' above picks the last index.
            If Air_Foil_Profile_Y(1, Airfoil) = Air_Foil_Profile_Y(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then
                Air_Foil_Profile_Y(1, Airfoil) = Air_Foil_Profile_Y(1, Airfoil) - 0.0000000001
                Air_Foil_Profile_Y(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) = Air_Foil_Profile_Y(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) + 0.0000000001
                AddPoints = True
            End If

            ' The scan runs from the last index down with a strict <, so an exact tie keeps the
            ' higher index.
            I = 2 * Foil_Data_Count(Airfoil) - 1
            Z = ((Air_Foil_Profile_X(I, Airfoil) - temp_x) ^ 2 + (Air_Foil_Profile_Y(I, Airfoil) - temp_y) ^ 2) ^ 0.5
            MinZ = Z
            NewI = I

            Do While I > 1
                I = I - 1
                Z = ((Air_Foil_Profile_X(I, Airfoil) - temp_x) ^ 2 + (Air_Foil_Profile_Y(I, Airfoil) - temp_y) ^ 2) ^ 0.5
                If Z < MinZ Then
                    MinZ = Z
                    NewI = I
                End If
            Loop


            I = NewI
		
            ' Reverses the temporary nudge so the stored profile keeps its values after the
            ' search.
            If AddPoints = True Then
                Air_Foil_Profile_Y(1, Airfoil) = Air_Foil_Profile_Y(1, Airfoil) + 0.0000000001
                Air_Foil_Profile_Y(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) = Air_Foil_Profile_Y(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) - 0.0000000001
            End If

        Else


            ' Same nudge on the data arrays, whose last point is Foil_Data_Count rather than 2 *
            ' Foil_Data_Count - 1.
            If Air_Foil_Data_Y(1, Airfoil) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) Then
                Air_Foil_Data_Y(1, Airfoil) = Air_Foil_Data_Y(1, Airfoil) - 0.0000000001
                Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) + 0.0000000001
                AddPoints = True
            End If

            I = Foil_Data_Count(Airfoil)
            Z = ((Air_Foil_Data_X(I, Airfoil) - temp_x) ^ 2 + (Air_Foil_Data_Y(I, Airfoil) - temp_y) ^ 2) ^ 0.5
            MinZ = Z
            NewI = I

            Do While I > 1
                I = I - 1
                Z = ((Air_Foil_Data_X(I, Airfoil) - temp_x) ^ 2 + (Air_Foil_Data_Y(I, Airfoil) - temp_y) ^ 2) ^ 0.5
                If Z < MinZ Then
                    MinZ = Z
                    NewI = I
                End If
            Loop


            I = NewI

            If AddPoints = True Then
                Air_Foil_Data_Y(1, Airfoil) = Air_Foil_Data_Y(1, Airfoil) + 0.0000000001
                Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) - 0.0000000001
            End If

        End If
		
		Exit Sub
LocationNotFound: 
		
	End Sub


End Class
