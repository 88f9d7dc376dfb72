' Draws the airfoil held in the shared Air_Foil_Data_X and Air_Foil_Data_Y arrays (column Airfoil)
' into a caller-supplied drawing buffer, fitting the chord-normalized points to Form1.Big_Picture.
' It first walks outward from the point where x stops decreasing to trace a light-gray mid-line
' and to report an approximate thickness on Thickness_Label. It then draws the outline in one of
' three modes chosen by Front_Control and Recovery_Control. The Front and Recovery modes use
' Theta_Slope indices and Circle_Theta values to decide which runs of points are gray, which are
' black and which get dots. Scale_Factor, Center_X and Center_Y are set at the start and read by
' every point mapping that follows, and any run-time error goes to a handler that frees the pen
' and brush.
Option Strict Off
Option Explicit On

Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' drawingBuffer is late-bound under Option Strict Off, so any object with a Graphics member
	''' works, resolved at run time. Every shape goes to that Graphics, and nothing here renders the
	''' buffer to the screen.
	''' </summary>
	Public Sub New_Airfoil_Draw(ByRef drawingBuffer As Object)
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim Middle As Integer
		' The pen starts black and is recolored in place, so each DrawLine uses whichever color
		' was set last on the path that reached it.
		Dim pen1 As New Pen(Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)
		Dim SolidBrush1 As New SolidBrush(Color.FromArgb(255, 128, 128, 128))
		Dim alpha As Double
		' The screen coordinates are Integers, so each Double mapping is rounded to a whole pixel
		' when it is assigned.
		Dim X1 As Integer
		Dim X2 As Integer
		Dim Y1 As Integer
		Dim Y2 As Integer
		
		'UPGRADE_WARNING: Couldn't resolve default property of object drawingBuffer.Graphics. Click for more: 'ms-help://MS.VSCC.[AssemblyVersion]/DFCTransition.6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'
		
		On Error GoTo Check_Error
		
		ErrorFlag = False
		' Example: a 400×200 picture gives Scale_Factor 380 and a center at (200,175). A point at
		' x=0.5·chord, y=0.1·chord maps to X=0.5·380+200=390 and Y=−0.1·380+175=137, with y
		' negated because screen y grows downward.
		Scale_Factor = 0.95 * Form1.Big_Picture.Width
		
		Center_X = Form1.Big_Picture.Width / 2
		Center_Y = 7 * Form1.Big_Picture.Height / 8
		
		' A first point of (0,0) is treated as no loaded shape, and both GDI objects are released
		' before the early exit because the normal dispose path is skipped.
		If Air_Foil_Data_X(1, Airfoil) = 0 And Air_Foil_Data_Y(1, Airfoil) = 0 Then pen1.Dispose() : SolidBrush1.Dispose() : Exit Sub
		
		' The scan starts at index 5 and advances while x keeps decreasing. Middle ends as the
		' first index whose successor's x is not smaller, so if X(5)≥X(4), Middle is 4.
		i = 5
		Do While Air_Foil_Data_X(i, Airfoil) < Air_Foil_Data_X(i - 1, Airfoil)
			i = i + 1
		Loop 
		Middle = i - 1
		j = Middle + 1
		i = Middle - 1
		' alpha is the vertical gap between the two points on either side of Middle. The pair i, j
		' is stepped outward together, so the point counts on both sides of Middle must line up.
		alpha = Air_Foil_Data_Y(j, Airfoil) - Air_Foil_Data_Y(i, Airfoil)
		
		If alpha <> 0 Then
			
			X1 = Air_Foil_Data_X(Middle, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
			Y1 = -(Air_Foil_Data_Y(Middle, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
			
			' The walk continues only while the next outer pair is farther apart than the current
			' pair. The loop stops at the first pair whose gap does not grow, leaving alpha at
			' that local maximum.
			Do While (Air_Foil_Data_Y(j + 1, Airfoil) - Air_Foil_Data_Y(i - 1, Airfoil)) > alpha
				
				j = j + 1
				i = i - 1
				
				alpha = Air_Foil_Data_Y(j, Airfoil) - Air_Foil_Data_Y(i, Airfoil)
				
				X2 = Air_Foil_Data_X(j, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				' Each plotted point uses x from the j side and the average of the two paired y
				' values, which draws the mid-line between the surfaces.
				Y2 = -(0.5 * (Air_Foil_Data_Y(j, Airfoil) + Air_Foil_Data_Y(i, Airfoil)) / Chord(Airfoil)) * Scale_Factor + Center_Y
				pen1.Color = Color.FromArgb(255, 204, 204, 204)
				drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
				X1 = X2
				Y1 = Y2
			Loop 
			
			' The second piece starts at the last point and pairs index Count with index 1, then
			' Count−1 with 2, and so on. It stops at k, the j where the outward walk ended, so the
			' two pieces meet there.
			X1 = Air_Foil_Data_X(Foil_Data_Count(Airfoil), Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
			Y1 = -(0.5 * (Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil) + Air_Foil_Data_Y(1, Airfoil)) / Chord(Airfoil)) * Scale_Factor + Center_Y
			
			k = j
			j = Foil_Data_Count(Airfoil)
			i = 1
			
			Do While j > k
				j = j - 1
				i = i + 1
				
				X2 = Air_Foil_Data_X(j, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y2 = -(0.5 * (Air_Foil_Data_Y(j, Airfoil) + Air_Foil_Data_Y(i, Airfoil)) / Chord(Airfoil)) * Scale_Factor + Center_Y
				drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
				
				X1 = X2
				Y1 = Y2
			Loop 
			
			' Example: alpha 0.12 with chord 1 shows "12.0 %"; FormatNumber rounds to one decimal
			' place.
			Thickness_Label.Text = "Approximate" & vbCrLf & "thickness: " & vbCrLf & FormatNumber(100 * alpha / Chord(Airfoil), 1) & " %"
		End If 
		
		If Front_Control = True Then
			If mnuUpper.Checked = True Then
				' The check order maps Sixth→1, Fifth→2, Forth→3, Third→4, Second→5 and anything
				' else→6. The resulting i selects the highlighted run between Theta_Slope(i) and
				' Theta_Slope(i+1).
				If Sixth.Checked = True Then
					i = 1
				ElseIf Fifth.Checked = True Then 
					i = 2
				ElseIf Forth.Checked = True Then 
					i = 3
				ElseIf Third.Checked = True Then 
					i = 4
				ElseIf Second.Checked = True Then 
					i = 5
				Else
					i = 6
				End If
				
				X1 = Air_Foil_Data_X(1, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(1, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				' From here k + j = Count + 1 throughout, so point k is looked up in Circle_Theta
				' and Theta_Slope at the mirrored index j. The test on j+1 checks the point where
				' the current segment starts.
				k = 2
				j = Foil_Data_Count(Airfoil) - 1
				Do While Circle_Theta(j + 1) - (2 * Alpha_Zero(Airfoil)) >= Pi
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					pen1.Color = Color.FromArgb(255, 153, 153, 153)
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
				Loop 
				
				k = Foil_Data_Count(Airfoil)
				X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				' The path restarts at the last point and walks backward, so j rises from 2 while
				' k falls. The run up to Theta_Slope(1) and then Theta_Slope(i) is drawn in the
				' gray left on the pen.
				k = Foil_Data_Count(Airfoil) - 1
				j = 2
				Do While j < Theta_Slope(1, Airfoil)
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
				Loop 
				
				Do While Not (j > Theta_Slope(i, Airfoil))
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
				Loop 
				
				' For i below 6 the black dotted run ends at Theta_Slope(i+1), so these indices
				' are expected to rise with i. For i=6 the run instead ends where Circle_Theta(j)
				' − 2·Alpha_Zero first exceeds Pi.
				If i < 6 Then
					Do While j < Theta_Slope(i + 1, Airfoil)
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
						drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
						pen1.Color = Color.FromArgb(255, 0, 0, 0)
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						
						k = k - 1
						j = j + 1
					Loop 
					' One more black segment without a dot closes the highlighted run before the
					' pen turns gray.
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
					
					Do While Circle_Theta(j) - (2 * Alpha_Zero(Airfoil)) <= Pi
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						pen1.Color = Color.FromArgb(255, 153, 153, 153)
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						k = k - 1
						j = j + 1
					Loop 
				Else
					Do While Circle_Theta(j) - (2 * Alpha_Zero(Airfoil)) <= Pi
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
						drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
						pen1.Color = Color.FromArgb(255, 0, 0, 0)
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						k = k - 1
						j = j + 1
					Loop 
				End If 
				
				SolidBrush1.Color = Color.FromArgb(255, 153, 153, 153)
				For i = 1 To 6
					' Each marker sits at point Count+1−Theta_Slope(i), the same mirroring as the
					' walks, so the six gray dots land on the run boundaries. They are drawn last
					' and cover any black dot at the same spot.
					k = Foil_Data_Count(Airfoil) + 1 - Theta_Slope(i, Airfoil)
					X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X1 - Circle_Screen_Small / 2, Y1 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
				Next i
				
			Else
				' The mirror mapping gives Sixth→12 down to anything else→7. The walk below moves
				' j downward, so here the run runs from Theta_Slope(i) toward Theta_Slope(i−1).
				If Sixth.Checked = True Then
					i = 12
				ElseIf Fifth.Checked = True Then 
					i = 11
				ElseIf Forth.Checked = True Then 
					i = 10
				ElseIf Third.Checked = True Then 
					i = 9
				ElseIf Second.Checked = True Then 
					i = 8
				Else
					i = 7
				End If
				
				k = Foil_Data_Count(Airfoil)
				X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				k = k - 1
				j = 2
				pen1.Color = Color.FromArgb(255, 153, 153, 153)
				' This gray pass goes backward from the last point while the segment's starting
				' Circle_Theta, shifted by 2·Alpha_Zero, stays at or below Pi. It then stops, and
				' the rest is drawn from point 1.
				Do While Circle_Theta(j - 1) - (2 * Alpha_Zero(Airfoil)) <= Pi
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
				Loop 
				
				k = 1
				X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				k = 2
				j = Foil_Data_Count(Airfoil) - 1
				
				' This restart from point 1 walks k forward and j downward from Count−1. It passes
				' Theta_Slope(12) first and Theta_Slope(i) next, so these indices are expected to
				' fall from 12 toward 7.
				Do While j > Theta_Slope(12, Airfoil)
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
				Loop 
				
				Do While Not (j < Theta_Slope(i, Airfoil))
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
				Loop 
				
				' For i=7 there is no lower neighbor, so the black dotted run goes on until the
				' shifted Circle_Theta is no longer above Pi.
				If i > 7 Then
					
					SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
					pen1.Color = Color.FromArgb(255, 0, 0, 0)
					
					Do While j > Theta_Slope(i - 1, Airfoil)
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						
						k = k + 1
						j = j - 1
					Loop 
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
					pen1.Color = Color.FromArgb(255, 153, 153, 153)
					' The gray tail ends at the same Pi threshold that ended the first backward
					' pass, so the two gray pieces meet.
					Do While Circle_Theta(j) - (2 * Alpha_Zero(Airfoil)) > Pi
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						k = k + 1
						j = j - 1
					Loop 
				Else
					SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
					pen1.Color = Color.FromArgb(255, 0, 0, 0)
					Do While Circle_Theta(j) - (2 * Alpha_Zero(Airfoil)) > Pi
						X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
						Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
						drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
						
						drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
						
						X1 = X2
						Y1 = Y2
						k = k + 1
						j = j - 1
					Loop
				End If
				SolidBrush1.Color = Color.FromArgb(255, 153, 153, 153)
				' The six lower-side markers use the same mirrored index formula as the upper
				' side, over entries 12 down to 7.
				For i = 12 To 7 Step -1
					k = Foil_Data_Count(Airfoil) + 1 - Theta_Slope(i, Airfoil)
					X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X1 - Circle_Screen_Small / 2, Y1 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
				Next i
			End If
		ElseIf Recovery_Control = True Then 
			If mnuUpper.Checked = True Then
				' Here k + j = Count, not Count + 1, and the first pass starts on point 1 itself,
				' so its first DrawLine has zero length.
				k = 1
				X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				j = Foil_Data_Count(Airfoil) - 1
				pen1.Color = Color.FromArgb(255, 153, 153, 153)
				
				Do While Not (j + 1 < Theta_Slope(1, Airfoil))
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
				Loop 
				' The black dot marks the point where the gray run passed Theta_Slope(1). The
				' brush stays black while the pen is reset to gray, so the rest is gray lines with
				' black dots.
				SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
				drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X1 - Circle_Screen_Small / 2, Y1 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
				
				pen1.Color = Color.FromArgb(255, 153, 153, 153)
				' The pass ends after j reaches 0, when k equals Count, so it runs to the last
				' point.
				Do While Not (j < 0)
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k + 1
					j = j - 1
				Loop 
			Else
				k = Foil_Data_Count(Airfoil)
				X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				
				k = k - 1
				j = 2
				pen1.Color = Color.FromArgb(255, 153, 153, 153)
				' The gray run continues through j = Theta_Slope(12). The dotted part then goes on
				' until j passes Count, when k reaches 1, so it ends at the first point.
				Do While Not (j > Theta_Slope(12, Airfoil))
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
				Loop 
				
				SolidBrush1.Color = Color.FromArgb(255, 0, 0, 0)
				drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X1 - Circle_Screen_Small / 2, Y1 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
				Do While Not (j > Foil_Data_Count(Airfoil))
					X2 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
					Y2 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
					drawingBuffer.Graphics.FillEllipse(SolidBrush1, New Rectangle(X2 - Circle_Screen_Small / 2, Y2 - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))
					drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
					
					X1 = X2
					Y1 = Y2
					k = k - 1
					j = j + 1
				Loop 
			End If 
		Else
			' With neither control mode set, the whole outline is drawn as one black polyline from
			' the last point back to point 1.
			k = Foil_Data_Count(Airfoil)
			X1 = Air_Foil_Data_X(k, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
			Y1 = -(Air_Foil_Data_Y(k, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
			
			pen1.Color = Color.FromArgb(255, 0, 0, 0)
			For i = Foil_Data_Count(Airfoil) - 1 To 1 Step -1
				X2 = Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
				Y2 = -(Air_Foil_Data_Y(i, Airfoil) / Chord(Airfoil)) * Scale_Factor + Center_Y
				drawingBuffer.Graphics.DrawLine(pen1, X1, Y1, X2, Y2)
				
				X1 = X2
				Y1 = Y2
			Next 
			
		End If 
		pen1.Dispose()
		SolidBrush1.Dispose()
		
		Exit Sub
		
' The handler releases the pen and brush because the normal path's Dispose calls are skipped. It
' then passes the method name to SaveAllCreationParametersOnError.
Check_Error: 
		pen1.Dispose()
		SolidBrush1.Dispose()
		SaveAllCreationParametersOnError("New_Airfoil_Draw")
		
	End Sub
End Class
