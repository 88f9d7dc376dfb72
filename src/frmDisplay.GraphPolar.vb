' Draws a lift-versus-drag polar for each compared airfoil onto the Graphics of a passed drawing
' buffer, then adds grid lines and a stack of centered text lines. GraphPolar first scans
' Lift_Coef and Drag_Coef to set rounded axis limits. It then plots each airfoil's curve in its
' own green shade and symbol, and passes those limits to Plot_Vertical_Grid_Line and
' Plot_Horizontal_Grid_Line_Left. Finally it writes headers and flow conditions whose text depends
' on Form1 menu check states, with the running Row counter stacking each block below the previous
' one.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports Microsoft.Win32
Imports System.Management
Imports Microsoft.VisualBasic.ControlChars

#End Region

Partial Public Class frmDisplay
	Inherits System.Windows.Forms.Form
#Region "GraphPolar"
	''' <summary>
	''' drawingBuffer is untyped, so its Graphics member is reached by late binding; only the pen,
	''' brush, font and StringFormat created here are disposed.
	''' </summary>
	Sub GraphPolar(ByRef drawingBuffer) 'Polar of Coefficient of Lift Vs. Coefficient of Drag
		Dim i, j, xIncrement, yIncrement, Row As Integer
		Dim Increment, Spacing, x1, y1 As Double
		Dim BlackBrush As New SolidBrush(Color.FromArgb(255, 0, 0, 0)) 'Black text against white background
		Dim SolidPen As New Pen(Color.FromArgb(255, 0, 0, 0)) 'Black lines
		Dim Temporary_String As String
		Dim ScreenFont As New Font("Arial", Screen_Font_Size)
		Dim sf As New StringFormat
		Dim area As Rectangle
		area = New Rectangle(Picture1.Left, 0.5 * ScreenFont.GetHeight,
			Picture1.Width, ScreenFont.GetHeight)
		SolidPen.Width = Parameter_Screen_Thin_Width
		sf.Alignment = StringAlignment.Center
		' Any runtime error from here on jumps to L0, which reports Err.Number and disposes the
		' drawing objects instead of letting the error escape.
		On Error GoTo L0
		' Per-airfoil color step: the green component is 1 - i * (-85), giving 1, 86 and 171 for
		' airfoils 0, 1 and 2.
		Dim LiftCoefficient As Integer = -85
		Dim minimumLiftCoef As Double = Lift_Coef(0, 0)
		' Slots 0 to 2 hold each airfoil's maximum lift coefficient and slot 3 the overall
		' maximum, so at most three airfoils fit.
		Dim maximumLiftCoef(3) As Double
		For i = 0 To Num_Airfoil - 1 'Set Graph Coordinates
			maximumLiftCoef(i) = Lift_Coef(0, i)
			For J = 0 To Num_Alpha
				If Lift_Coef(J, i) < minimumLiftCoef Then minimumLiftCoef = Lift_Coef(J, i)
				If Lift_Coef(J, i) > maximumLiftCoef(i) Then maximumLiftCoef(i) = Lift_Coef(J, i)
			Next J
		Next i
		' Because slot 3 starts at 0, the overall maximum, and hence the top of the axis, is never
		' below 0.
		maximumLiftCoef(3) = 0 'Get Max Coef of Lift For All Airfoils Compared
		For i = 0 To Num_Airfoil - 1
			If maximumLiftCoef(3) < maximumLiftCoef(i) Then maximumLiftCoef(3) = maximumLiftCoef(i)
		Next i
		Lower = CSng(minimumLiftCoef) 'Lower=Coefficient of Lift Vs. Alpha (Angle of Attack) Bottom of Graph
		' Snap the bottom of the lift axis down to a 0.4 step from 0, clamped at -1.6; for example
		' a minimum of -0.55 gives -0.8.
		If Lower > 0 Then
            Lower = 0
        ElseIf Lower > -0.4 Then
            Lower = -0.4
        ElseIf Lower > -0.8 Then
            Lower = -0.8
        ElseIf Lower > -1.2 Then
            Lower = -1.2
        Else : Lower = -1.6
		End If
		' Multiplying and then dividing by 10 leaves the value unchanged, so this is the overall
		' maximum plus 0.1.
		Upper = CSng((maximumLiftCoef(3) + 0.1) * 10 / 10) 'Express in plottable units
		' Round the span up to whole 0.4 steps so grid lines land on both ends; with Lower -0.4
		' and a maximum of 1.45, Upper is 1.55, (1.95 + 0.399) / 0.4 = 5.87 rounds to 6, and Upper
		' becomes 2.0.
		Upper = CSng(Lower + CInt((Upper - Lower + 0.399) / 0.4) * 0.4)
		Dim minimumDragCoef As Double = Drag_Coef(0, 0)
		Dim maximumDragCoef(3) As Double
		For i = 0 To Num_Airfoil - 1
			maximumDragCoef(i) = Drag_Coef(0, i)
			' Drag is scanned from index 1 and only over the lift-rising part of each curve; the
			' minimum is seeded from airfoil 0's first point.
			For J = 1 To Num_Alpha - 1
				If Drag_Coef(J, i) > maximumDragCoef(i) Then maximumDragCoef(i) = Drag_Coef(J, i)
				If Drag_Coef(J, i) < minimumDragCoef Then minimumDragCoef = Drag_Coef(J, i)
				' Setting J to Num_Alpha makes Next J step past the limit, ending the scan at the
				' first point that reaches this airfoil's maximum lift.
				If Lift_Coef(J, i) = maximumLiftCoef(i) Then J = Num_Alpha 'Stop At Max Coef of Lift
			Next J
		Next i
		maximumDragCoef(3) = 0
		For i = 0 To Num_Airfoil - 1
			If maximumDragCoef(3) < maximumDragCoef(i) Then maximumDragCoef(3) = maximumDragCoef(i)
		Next i
		LeftSide = (minimumDragCoef - 0.001) * 1000 / 1000 'LeftSide & RightSide = Coefficient of Drag
		RightSide = (maximumDragCoef(3) + 0.001) * 1000 / 1000
		' Round the drag span up to whole 0.004 steps; with a minimum of 0.006 and a maximum of
		' 0.020, LeftSide is 0.005 and RightSide is 0.021, (0.016 + 0.00399) / 0.004 rounds to 5,
		' and RightSide becomes 0.025.
		RightSide = LeftSide + CInt((RightSide - LeftSide + 0.00399) / 0.004) * 0.004
		For i = 0 To Num_Airfoil - 1
			SolidPen.Color = Color.FromArgb(255, 0, 1 - i * LiftCoefficient, 0)
			BlackBrush.Color = Color.FromArgb(255, 0, 1 - i * LiftCoefficient, 0)
			Dim xStart, yStart, xEnd, yEnd As Integer
			' Airfoil 1 gets a triangle about 1.414 times as wide as it is tall, and airfoil 2 a
			' square; both increments are Integers, so the halves are rounded, and airfoil 0 uses
			' a filled circle instead.
			If i = 1 Then
				xIncrement = 1.414 * Circle_Screen_Small / 2
				yIncrement = Circle_Screen_Small / 2
			ElseIf i = 2 Then
				xIncrement = Circle_Screen_Small / 2
				yIncrement = Circle_Screen_Small / 2
			End If
			' Skip the leading points where lift falls, so the curve starts at the first point
			' whose next point has higher lift.
			j = 0
			Do While Lift_Coef(j, i) > Lift_Coef(j + 1, i)
				j += 1
			Loop
			x1 = (Drag_Coef(j, i) - LeftSide) / (RightSide - LeftSide)
			y1 = (Lift_Coef(j, i) - Lower) / (Upper - Lower)
			' Map normalized values into the plot box: x spans 10% to 90% of the width, and y runs
			' from 95% of the height at Lower up to 15% at Upper.
			xStart = (0.8 * x1 + 0.1) * Picture1.Width
			yStart = (0.95 - 0.8 * y1) * Picture1.Height
			' Each pass draws one segment from the previous point to the next and marks both ends,
			' so inner points get their symbol twice.
			Do Until j >= Num_Alpha
				j += 1
				x1 = (Drag_Coef(j, i) - LeftSide) / (RightSide - LeftSide)
				y1 = (Lift_Coef(j, i) - Lower) / (Upper - Lower)
				xEnd = (0.8 * x1 + 0.1) * Picture1.Width
				yEnd = (0.95 - 0.8 * y1) * Picture1.Height
				' A segment is drawn only when its end point's drag is within this airfoil's
				' maximum, but the start point still advances.
				If Drag_Coef(j, i) <= maximumDragCoef(i) Then
					drawingBuffer.Graphics.DrawLine(SolidPen, xStart, yStart, xEnd, yEnd)
					If mnuSymbolSelected = True Then
						If i = 0 Then 'filled circle
							drawingBuffer.Graphics.FillEllipse(BlackBrush, New Rectangle((xStart - Circle_Screen_Small / 2), (yStart - Circle_Screen_Small / 2),
								Circle_Screen_Small, Circle_Screen_Small))
							drawingBuffer.Graphics.FillEllipse(BlackBrush, New Rectangle((xEnd - Circle_Screen_Small / 2), (yEnd - Circle_Screen_Small / 2),
								Circle_Screen_Small, Circle_Screen_Small))
						ElseIf i = 1 Then 'triangle
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart, yStart - yIncrement, xStart + xIncrement, yStart + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart + xIncrement, yStart + yIncrement, xStart - xIncrement, yStart + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart - xIncrement, yStart + yIncrement, xStart, yStart - yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd, yEnd - yIncrement, xEnd + xIncrement, yEnd + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd + xIncrement, yEnd + yIncrement, xEnd - xIncrement, yEnd + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd - xIncrement, yEnd + yIncrement, xEnd, yEnd - yIncrement)
						Else 'square
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart - xIncrement, yStart - yIncrement, xStart + xIncrement, yStart - yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart + xIncrement, yStart - yIncrement, xStart + xIncrement, yStart + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart + xIncrement, yStart + yIncrement, xStart - xIncrement, yStart + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xStart - xIncrement, yStart + yIncrement, xStart - xIncrement, yStart - yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd - xIncrement, yEnd - yIncrement, xEnd + xIncrement, yEnd - yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd + xIncrement, yEnd - yIncrement, xEnd + xIncrement, yEnd + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd + xIncrement, yEnd + yIncrement, xEnd - xIncrement, yEnd + yIncrement)
							drawingBuffer.Graphics.DrawLine(SolidPen, xEnd - xIncrement, yEnd + yIncrement, xEnd - xIncrement, yEnd - yIncrement)
						End If
					End If
				End If
				xStart = xEnd : yStart = yEnd
				' Once lift reaches this airfoil's maximum, j is pushed past Num_Alpha to stop the
				' curve there.
				If Lift_Coef(j, i) >= maximumLiftCoef(i) Then j = Num_Alpha + 1
			Loop
		Next i
		Increment = LeftSide
		' Vertical lines are spaced 0.008 apart when the drag axis passes 0.1, and 0.004 apart
		' otherwise; looping below RightSide + Spacing includes the line at RightSide.
		If RightSide > 0.1 Then Spacing = 0.008 Else Spacing = 0.004
		Do While Increment < RightSide + Spacing
			x1 = (Increment - LeftSide) / (RightSide - LeftSide)
			Plot_Vertical_Grid_Line(drawingBuffer, x1, Increment, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
			Increment = Increment + Spacing
		Loop
		Increment = Lower
		' Horizontal lines every 0.4 match the step used to round Lower and Upper.
		Do While Increment <= Upper
			y1 = (Increment - Lower) / (Upper - Lower)
			Plot_Horizontal_Grid_Line_Left(drawingBuffer, y1, Increment, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
			Increment = Increment + 0.4
		Loop
		'Write each airfoil's header on the graph, and for a wing the range of its Reynolds Numbers
		For i = 0 To Num_Airfoil - 1 'For each airfoil plot
			BlackBrush.Color = Color.FromArgb(255, 0, 1 - i * LiftCoefficient, 0) 'Text in each color as its section on the graph
			Dim ColumnWidth As Integer
			' Split the plot width into one equal column per airfoil so each header is centered
			' over its own share.
			ColumnWidth = 0.8 * Picture1.Width / Num_Airfoil
			area.X = (0.1 * Picture1.Width) + (i * ColumnWidth)
			area.Width = ColumnWidth
			' Row restarts at 0 for each airfoil, so after the loop it is 1 in wing mode and 0
			' otherwise, and the notes below continue from there.
			Row = 0
			Temporary_String = Header(i)
			area.Y = (Row + 0.2) * ScreenFont.GetHeight
			drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)
			If Form1.mnuWing.Checked Then
				Row += 1
				Temporary_String = Format(Reynolds(0, i), "0.00e+00") & " - " & Format(Reynolds(Num_Alpha, i), "0.00e+00")
				area.Y = (Row + 0.2) * ScreenFont.GetHeight
				drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)
			End If
		Next i
		' Restore a single full-width line and black text for the general notes.
		area.X = 0.1 * Picture1.Width : area.Width = 0.8 * Picture1.Width
		BlackBrush.Color = Color.FromArgb(255, 0, 0, 0) 'Black text against white background
		'Write Reynolds Number
		If Form1.mnuViscous.Checked Then
			' A constant-lift polar shows airfoil 0's Reynolds range; otherwise, outside wing
			' mode, a single value for the current Airfoil index is shown.
			If Form1.mnuConstantLift.Checked Then 'For constant lift polar, write Reynolds Number Range
				Row += 1
				Temporary_String = "Constant Lift Reynolds Number: " & Format(Reynolds(0, 0), "0.00e+00") & " to " & Format(Reynolds(Num_Alpha, 0), "0.00e+00")
				area.Y = (Row + 0.2) * ScreenFont.GetHeight
				drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)
			ElseIf Form1.mnuWing.Checked = False Then 'For only 1 airfoil or wingtip, write only 1 Reynolds Number
				Row += 1
				Temporary_String = "Reynolds Number: " & FormatNumber(Reynolds(0, Airfoil), 0)
				area.Y = (Row + 0.2) * ScreenFont.GetHeight
				drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)

			End If
			'Write Boundary Layer Modification
			If Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1 Or Roughness <> 0 Then
				' Only settings that differ from the defaults, meaning transition below 1 x/c or
				' nonzero roughness, are joined into one line.
				Row += 1 : Temporary_String = ""
				If Roughness <> 0 Then Temporary_String += "Roughness factor: " & FormatNumber(Roughness, 2) & "  "
				If Lower_LaminarTurbulent_Transition < 1 Then Temporary_String += "Lower transition: " & FormatNumber(Lower_LaminarTurbulent_Transition, 3) & " x/c  "
				If Upper_LaminarTurbulent_Transition < 1 Then Temporary_String += "Upper transition: " & FormatNumber(Upper_LaminarTurbulent_Transition, 3) & " x/c"
				area.Y = (Row + 0.2) * ScreenFont.GetHeight
				drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)
			End If
		End If 'End of if viscous is checked in Airfoil menu
		If Form1.mnuKarmanTsien.Checked Then
			Row += 1
			If Form1.mnuReynoldsNumber.Checked Then 'For Reynolds Number Graph, write Mach Number of single value
				' The Mach figure is Free_Stream divided by the square root of 2403.0835 times (59
				' - 0.00356616 * MSL + 459.688); that divisor shrinks as MSL grows.
				Temporary_String = "Mach Number: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
			Else 'Write Mach Number Range
				Temporary_String = "Mach Number Range: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
			End If

			area.Y = (Row + 0.2) * ScreenFont.GetHeight
			drawingBuffer.Graphics.DrawString(Temporary_String, ScreenFont, BlackBrush, area, sf)
		End If
		' Exit Sub keeps the normal path from falling into the error handler once the objects are
		' disposed.
		SolidPen.Dispose() : BlackBrush.Dispose() : ScreenFont.Dispose() : sf.Dispose() : Exit Sub
L0:     MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphPolar subroutine." _
		 & vbCrLf & "Please report all errors to support@wingsoft.example")
		SolidPen.Dispose() : BlackBrush.Dispose() : ScreenFont.Dispose() : sf.Dispose()
	End Sub
#End Region
End Class
