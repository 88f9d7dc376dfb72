Imports System.Drawing.Printing

Partial Public Class frmDisplay
	Inherits System.Windows.Forms.Form
	
	'*************************************************************************************************************
	' mnuGraphVsAlphaLabel
	'     If mouse is clicked in the graph, shows the angle of attack at that point and the
	' parameters of graph at that point.  Only works in mnuGraphVsAlpha is checked.
	'
	
	Private Sub mnuGraphVsAlphaLabel(ByRef X As Integer, ByRef Y As Integer, ByRef FormHeight As Integer)
		On Error GoTo L0
		Dim I As Integer
		Dim Label As String
		Dim Temp As Double
		Dim LineCount As Integer
		
		DrawSelectedLine(X, Y)
		' This maps the pixel column linearly from X1Mouse..X2Mouse onto LeftSide..RightSide. With
		' X1Mouse=50, X2Mouse=450, LeftSide=-5, RightSide=15 and X=250, the result is -5 + 200 *
		' 20 / 400 = 5 degrees.
		Temp = LeftSide + ((X - X1Mouse) * (RightSide - LeftSide)) / (X2Mouse - X1Mouse)
		
		Label = " Angle of Attack: " & FormatNumber(Temp, 1) & Chr(176) & vbCrLf
		LineCount = 1
		
		' The name row must be appended after the angle line so the columns sit under their
		' captions.
		Call NameLine(Label)
		LineCount = LineCount + 1
		
		
		' Each value is right-aligned in 7 characters plus 5 spaces, giving the 12-column slot
		' that NameLine centres names in. A formatted value longer than 7 characters makes Space
		' negative, which raises an error. The handler then leaves the results label and
		' FormHeight unchanged.
		Label = Label & "Lift Coefficient: " & Space(7 - Len(FormatNumber(Interpolate(0, Temp * Degree, "Lift_Coef"), 4))) & FormatNumber(Interpolate(0, Temp * Degree, "Lift_Coef"), 4) & Space(5)
		
		For I = 1 To Num_Airfoil - 1
			Label = Label & Space(7 - Len(FormatNumber(Interpolate(I, Temp * Degree, "Lift_Coef"), 4))) & FormatNumber(Interpolate(I, Temp * Degree, "Lift_Coef"), 4) & Space(5)
		Next I
		Label = Label & vbCrLf
		LineCount = LineCount + 1
		
		' The drag row appears only in viscous mode.
		If Form1.mnuViscous.Checked Then
			Label = Label & "Drag Coefficient: " & Space(7 - Len(FormatNumber(Interpolate(0, Temp * Degree, "Drag_Coef"), 4))) & FormatNumber(Interpolate(0, Temp * Degree, "Drag_Coef"), 4) & Space(5)
			
			For I = 1 To Num_Airfoil - 1
				Label = Label & Space(7 - Len(FormatNumber(Interpolate(I, Temp * Degree, "Drag_Coef"), 4))) & FormatNumber(Interpolate(I, Temp * Degree, "Drag_Coef"), 4) & Space(5)
			Next I
			
			Label = Label & vbCrLf
			LineCount = LineCount + 1
		End If 
		
		Label = Label & "    Pitch Moment: " & Space(7 - Len(FormatNumber(Interpolate(0, Temp * Degree, "Pitch_Mom_25"), 4))) & FormatNumber(Interpolate(0, Temp * Degree, "Pitch_Mom_25"), 4) & Space(5)
		
		For I = 1 To Num_Airfoil - 1
			Label = Label & Space(7 - Len(FormatNumber(Interpolate(I, Temp * Degree, "Pitch_Mom_25"), 4))) & FormatNumber(Interpolate(I, Temp * Degree, "Pitch_Mom_25"), 4) & Space(5)
		Next I
		Label = Label & vbCrLf
		LineCount = LineCount + 1
		
		' The Reynolds row appears only in wing or constant-lift mode.
		If Form1.mnuWing.Checked Or Form1.mnuConstantLift.Checked Then
			' Reynolds values are left-aligned in 12 columns instead of right-aligned, but they
			' keep the same column width.
			Label = Label & " Reynolds Number: " & FormatNumber(Interpolate(0, Temp * Degree, "Reynolds"), 0) & Space(12 - Len(FormatNumber(Interpolate(0, Temp * Degree, "Reynolds"), 0)))
			
			For I = 1 To Num_Airfoil - 1
				Label = Label & FormatNumber(Interpolate(I, Temp * Degree, "Reynolds"), 0) & Space(12 - Len(FormatNumber(Interpolate(I, Temp * Degree, "Reynolds"), 0)))
			Next I
			
			Label = Label & vbCrLf
			LineCount = LineCount + 1
		End If 
		
		'Display the Appropriate Form
		frmResultsSpecific.lblResults.Text = Label
		' LineCount covers the angle line, the name line and each data row, so it runs from 4 to
		' 6. For example, 6 gives 10 * 12.25 = 122.5, which CInt rounds to even, giving 122.
		FormHeight = CInt(((LineCount) + 4) * 12.25)
		Exit Sub
		
L0: 
	End Sub
	
	'*************************************************************************************************************
	' mnuLiftVsDragLabel
	'     If mouse is clicked in the graph, shows the lift coefficient at that point and the
	' parameters of graph at that point.
	'
	Private Sub mnuLiftVsDragLabel(ByRef X As Integer, ByRef Y As Integer, ByRef FormHeight As Integer)
		On Error GoTo L0
		Dim I As Integer
		Dim Label As String
		Dim Temp As Double
		Dim LineCount As Integer
		
		DrawSelectedLine(X, Y)
		' Screen Y grows downward, so Y1Mouse (top) maps to Upper. With Y1Mouse=40, Y2Mouse=340,
		' Upper=1.5, Lower=-0.5 and Y=190, the result is 1.5 - 150 * 2 / 300 = 0.5.
		Temp = Upper - ((Y - Y1Mouse) * (Upper - Lower)) / (Y2Mouse - Y1Mouse)
		
		Label = "Coefficient of Lift " & FormatNumber(Temp, 3) & vbCrLf
		LineCount = 1
		
		Call NameLine(Label)
		LineCount = LineCount + 1
		
		
		' Unlike Interpolate, InterpolateVsLift takes the lift coefficient first and the profile
		' index second.
		Label = Label & "Drag Coefficient: " & Space(7 - Len(FormatNumber(InterpolateVsLift(Temp, 0, "Drag_Coef"), 4))) & FormatNumber(InterpolateVsLift(Temp, 0, "Drag_Coef"), 4) & Space(5)
		
		For I = 1 To Num_Airfoil - 1
			Label = Label & Space(7 - Len(FormatNumber(InterpolateVsLift(Temp, I, "Drag_Coef"), 4))) & FormatNumber(InterpolateVsLift(Temp, I, "Drag_Coef"), 4) & Space(5)
		Next I
		Label = Label & vbCrLf
		LineCount = LineCount + 1
		
		Label = Label & "    Pitch Moment: " & Space(7 - Len(FormatNumber(InterpolateVsLift(Temp, 0, "Pitch_Mom_25"), 4))) & FormatNumber(InterpolateVsLift(Temp, 0, "Pitch_Mom_25"), 4) & Space(5)
		
		For I = 1 To Num_Airfoil - 1
			Label = Label & Space(7 - Len(FormatNumber(InterpolateVsLift(Temp, I, "Pitch_Mom_25"), 4))) & FormatNumber(InterpolateVsLift(Temp, I, "Pitch_Mom_25"), 4) & Space(5)
		Next I
		Label = Label & vbCrLf
		LineCount = LineCount + 1
		
		If Form1.mnuWing.Checked Or Form1.mnuConstantLift.Checked Then
			Label = Label & " Reynolds Number: " & FormatNumber(InterpolateVsLift(Temp, 0, "Reynolds"), 0) & Space(12 - Len(FormatNumber(InterpolateVsLift(Temp, 0, "Reynolds"), 0)))
			
			For I = 1 To Num_Airfoil - 1
				Label = Label & FormatNumber(InterpolateVsLift(Temp, I, "Reynolds"), 0) & Space(12 - Len(FormatNumber(InterpolateVsLift(Temp, I, "Reynolds"), 0)))
			Next I
			
			Label = Label & vbCrLf
			LineCount = LineCount + 1
		End If 
		
		'Display the Appropriate Form
		frmResultsSpecific.lblResults.Text = Label
		FormHeight = CInt(((LineCount) + 4) * 12.25)
		Exit Sub
		
L0: 
	End Sub
	
	'**************************************************************************************************************
	' DrawSelectedLine
	'     Draws a selected line in maroon depending on the layout.  Uses Y1Mouse, X1Mouse, X2Mouse,
	' and Y2Mouse for the bounds of the graph.
	'
	Private Sub DrawSelectedLine(ByRef X As Integer, ByRef Y As Integer)
		
		Dim pen As New System.Drawing.Pen(Color.FromArgb(255, 128, 0, 0)) 'maroon
		
		On Error GoTo L0
		
		pen.Width = Parameter_Screen_Thin_Width
		Dim Graf As System.Drawing.Graphics = Picture1.CreateGraphics()
		' The alpha graph gets a full-height vertical line. The velocity graph gets a vertical
		' line over only the half that was clicked, and other graphs get a horizontal line.
		' Drawing through CreateGraphics is not kept, so the next repaint erases it.
		If Form1.mnuGraphVsAlpha.Checked Then
			Graf.DrawLine(pen, X, Y1Mouse, X, Y2Mouse)
		ElseIf Form1.mnuGraphVelocityVsAirfoil.Checked Then 
			If Y > (Y1Mouse + Y2Mouse) / 2 Then
				Graf.DrawLine(pen, X, CInt((Y1Mouse + Y2Mouse) / 2), X, Y2Mouse)
			Else
				Graf.DrawLine(pen, X, Y1Mouse, X, CInt((Y1Mouse + Y2Mouse) / 2))
			End If 
			
		Else
			Graf.DrawLine(pen, X1Mouse, Y, X2Mouse, Y)
		End If 
		
		Graf.Dispose()
		pen.Dispose()
		
		Exit Sub
L0: 
	End Sub
	
	'*************************************************************************************************************
	' NameLine
	'     Names which line on the lower right hand label, using abbreviations and spacing
	' for those with more than 10 characters (need to divide space exactly).
	'
	Private Sub NameLine(ByRef Label As String)
		
		On Error GoTo L0
		
		Dim I As Integer
		Dim J As Integer
		Dim Name As String
		
		If Form1.mnuGraphVelocityVsAirfoil.Checked Then
			If Len(Header(Airfoil)) <= 10 Then
				' In velocity mode only the current airfoil is named, without centring.
				Label = Label & Header(Airfoil)
			Else
				Label = Label & Mid(Header(Airfoil), Len(Header(Airfoil)) - 9, Len(Header(Airfoil)))
			End If 
		Else
			
			If Len(Header(0)) <= 10 Then
				Name = Header(0)
			Else
				' Names over 10 characters keep only their last 10. For length 14, Mid starts at 5
				' and returns characters 5 to 14.
				Name = Mid(Header(0), Len(Header(0)) - 9, Len(Header(0)))
			End If 
			
			' This centres the name in 12 columns. For a 5-character name, 3.5 rounds to 4 leading
			' spaces and 12 - 5 - 4 = 3 trailing, so every slot totals exactly 12.
			I = CInt((12 - Len(Name)) / 2)
			
			' The 16-space lead offsets the first name past the row captions.
			Label = Label & Space(16) & Space(I) & Name & Space(12 - Len(Name) - I)
			
			For J = 1 To Num_Airfoil - 1
				
				If Len(Header(J)) <= 10 Then
					Name = Header(J)
				Else
					Name = Mid(Header(J), Len(Header(J)) - 9, Len(Header(J)))
				End If 
				
				I = CInt((12 - Len(Name)) / 2)
				Label = Label & Space(I) & Name & Space(12 - Len(Name) - I)
			Next J
			
		End If 
		
		Label = Label & vbCrLf
		
		Exit Sub
L0: 
	End Sub
	
	'*************************************************************************************************************
	' ChordLocation
	'     Initally called with C being the location of interest on the chord 0-100%  The locations
	' F is the first guess into the array of airfoil profiles.  BotInter is true when the bottom half of
	' the airfoil is being considered and false when the top half is being considered.  Upon return, First,
	' the smaller index, and Last, hold the indexes into the array of airfoil profiles such that the chord
	' is between those two indexes.
	'
	Private Sub ChordLocation(ByRef C As Double, ByRef F As Integer, ByRef BotInter As Boolean, ByRef First As Integer, ByRef Last As Integer)
		
		On Error GoTo L0
		
		'Start at the First guess, F
		First = F
		
		If BotInter Then
			' For the bottom half Last starts at 1, below First; the loop uses the absolute gap,
			' so either order works.
			Last = 1
		Else
			Last = 2 * Foil_Data_Count(Airfoil) - 1
		End If 
		
		'End when first and last are 1 apart.  Rounding is to nearest integer to avoid loops
		Do Until Math.Abs(First - Last) <= 1
			
			' When First and Last are 2 or more apart, NewGuess always lies strictly between them,
			' so the gap shrinks every pass and the loop ends.
			Dim NewGuess As Integer = CInt((First + Last) / 2)
			
			' Profile X runs from -Chord/2 to +Chord/2. For C=25 and Chord=2, the target is -0.5.
			If Air_Foil_Profile_X(NewGuess, Airfoil) < ((C / 100) - 0.5) * Chord(Airfoil) Then
				First = NewGuess
			Else
				Last = NewGuess
			End If 
			
		Loop 
		
		Exit Sub
L0: 
	End Sub
	
	'*************************************************************************************************************
	' VelocityVsAlpha
	'     Inputs are the location of interest on chord, the number of the velocity profile of interest and two
	' number pointing into the airfoil, First and Last, which point to points on either side of the location looked
	' for.  Return the Velocity as a function of alpha(C, J)
	'
	Private Function VelocityVsAlpha(ByRef C As Double, ByRef J As Integer, ByRef First As Integer, ByRef Last As Integer) As Double
		
		On Error GoTo L0
		
		Dim ChordPosition, Temp As Double
		
		ChordPosition = ((C / 100) - 0.5) * Chord(Airfoil) 'From point one to point two
		
		Temp = Velocity(First, J, Airfoil) + (Velocity(Last, J, Airfoil) - Velocity(First, J, Airfoil)) * (ChordPosition - Air_Foil_Profile_X(First, Airfoil)) / (Air_Foil_Profile_X(Last, Airfoil) - Air_Foil_Profile_X(First, Airfoil))
		' The result is the speed ratio to the free stream and is always non-negative.
		VelocityVsAlpha = Math.Abs(Temp / Free_Stream(J, Airfoil))
		
		Exit Function
L0: 
		' On error this returns the unscaled Temp, or 0 if Temp was never set.
		VelocityVsAlpha = Temp
	End Function
	
	'*************************************************************************************************************
	' InterpolateVsLift
	'     Inputs are the desired lift coefficient and the profile number (0 to N-1).  Outputs are all the parameters
	' that depend only on the profile.
	'     In deciding which two points to lie between, all the points between
	' the current endpoints are considered.
	'
	Private Function InterpolateVsLift(ByRef Cl As Double, ByRef K As Integer, ByRef Variable As String) As Double
		
		On Error GoTo L0
		
		Dim Point As Integer
		
		'Start in the Middle of the lift coefficients (again) incase you're off the top of the graph, you're now
		'guaranteed to be within the bounds
		Point = CInt(Num_Alpha / 2)
		
		If Cl > Lift_Coef(Point, K) Then
			Do While Cl > Lift_Coef(Point, K)
				If Math.Abs(Cl - Lift_Coef(Point, K)) < 0.00001 Then 'If it's REALLY close, then take the exact number
					If Variable = "Drag_Coef" Then
						InterpolateVsLift = Drag_Coef(Point, K)
					ElseIf Variable = "Pitch_Mom_25" Then 
						InterpolateVsLift = Pitch_Mom_25(Point, K)
					Else 
						InterpolateVsLift = Reynolds(Point, K)
					End If 
					Exit Function
				End If 
				
				'If you haven't been sent off to L0, then try the next higher lift coefficient
				
				Point = Point + 1
				' Point may equal Num_Alpha here, so the arrays are read up to that index. Beyond
				' it the function returns 0.
				If Point > Num_Alpha Then 'If you're beyond the end of your endpoint, then just say so.
					Exit Function
				End If 
			Loop 
			
			If Variable = "Drag_Coef" Then
				InterpolateVsLift = Drag_Coef(Point - 1, K) + (((Drag_Coef(Point, K) - Drag_Coef(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			ElseIf Variable = "Pitch_Mom_25" Then 
				InterpolateVsLift = Pitch_Mom_25(Point - 1, K) + (((Pitch_Mom_25(Point, K) - Pitch_Mom_25(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			Else 
				InterpolateVsLift = Reynolds(Point - 1, K) + (((Reynolds(Point, K) - Reynolds(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			End If 
			
		Else
			Do While Cl < Lift_Coef(Point, K)
				If Math.Abs(Cl - Lift_Coef(Point, K)) < 0.00001 Then 'If seriously close, calc the exact number
					If Variable = "Drag_Coef" Then
						InterpolateVsLift = Drag_Coef(Point, K)
					ElseIf Variable = "Pitch_Mom_25" Then 
						InterpolateVsLift = Pitch_Mom_25(Point, K)
					Else 
						InterpolateVsLift = Reynolds(Point, K)
					End If 
					Exit Function
				End If 
				Point = Point - 1
				If Point < -1 Then 'If you're beyond the end of your endpoint, then just say so.
					Exit Function
				End If 
			Loop 
			
			' Point is stepped back up so that Point-1 and Point bracket Cl.
			Point = Point + 1
			If Variable = "Drag_Coef" Then
				InterpolateVsLift = Drag_Coef(Point - 1, K) + (((Drag_Coef(Point, K) - Drag_Coef(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			ElseIf Variable = "Pitch_Mom_25" Then 
				InterpolateVsLift = Pitch_Mom_25(Point - 1, K) + (((Pitch_Mom_25(Point, K) - Pitch_Mom_25(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			Else 
				InterpolateVsLift = Reynolds(Point - 1, K) + (((Reynolds(Point, K) - Reynolds(Point - 1, K)) * (Cl - Lift_Coef(Point - 1, K))) / (Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)))
			End If 
			
		End If 
		
		Exit Function
L0: 
	End Function
	
	'*************************************************************************************************************
	' Interpolate
	'     Inputs are the desired angle of attack and the profile number (0 to N-1).  Outputs are all the parameters
	' that depend only on the profile.
	'     In deciding which two points to lie between, all the points between
	' the current endpoints are considered.
	'
	Private Function Interpolate(ByRef K As Integer, ByRef Angle As Double, ByRef Variable As String) As Double
		
		On Error GoTo L0
		
		Dim Point As Integer
		
		'Start in the Middle of the Angles (again) incase you're off the top of the graph, you're now guaranteed to
		'be within the bounds
		Point = CInt(Num_Alpha / 2)
		
		If Angle > Alpha(Point, K) Then
			Do While Angle > Alpha(Point, K)
				' Inside this loop Angle exceeds Alpha(Point), so this test only catches values
				' just above a tabulated angle.
				If Math.Abs(Angle - Alpha(Point, K)) < 0.00001 Then 'If ReAlly close, calculate the exact number
					If Variable = "Lift_Coef" Then
						Interpolate = Lift_Coef(Point, K)
					ElseIf Variable = "Drag_Coef" Then 
						Interpolate = Drag_Coef(Point, K)
					ElseIf Variable = "Pitch_Mom_25" Then 
						Interpolate = Pitch_Mom_25(Point, K)
					Else 
						' Any Variable not listed falls through to Reynolds.
						Interpolate = Reynolds(Point, K)
					End If 
					Exit Function
				End If 
				
				'IF you haven't been sent off to L0, then try the next higher angle
				Point = Point + 1
				' Leaving the table returns 0, since nothing has been assigned. The same happens
				' for any error.
				If Point > Num_Alpha Then Exit Function
			Loop 
			
			If Variable = "Lift_Coef" Then
				Interpolate = Lift_Coef(Point - 1, K) + (((Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			ElseIf Variable = "Drag_Coef" Then 
				Interpolate = Drag_Coef(Point - 1, K) + (((Drag_Coef(Point, K) - Drag_Coef(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			ElseIf Variable = "Pitch_Mom_25" Then 
				Interpolate = Pitch_Mom_25(Point - 1, K) + (((Pitch_Mom_25(Point, K) - Pitch_Mom_25(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			Else 
				Interpolate = Reynolds(Point - 1, K) + (((Reynolds(Point, K) - Reynolds(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			End If 
			
		Else
			Do While Angle < Alpha(Point, K)
				
				If Math.Abs(Angle - Alpha(Point, K)) < 0.00001 Then 'If Really close, calc the exact number
					If Variable = "Lift_Coef" Then
						Interpolate = Lift_Coef(Point, K)
					ElseIf Variable = "Drag_Coef" Then 
						Interpolate = Drag_Coef(Point, K)
					ElseIf Variable = "Pitch_Mom_25" Then 
						Interpolate = Pitch_Mom_25(Point, K)
					Else 
						Interpolate = Reynolds(Point, K)
					End If 
					Exit Function
				End If 
				
				Point = Point - 1
				If Point < -1 Then 'If you've reached the end of your boundaries, then say so.
					Exit Function
				End If 
			Loop 
			
			' After the downward walk Point is the last index at or below Angle. The step up makes
			' Point-1 and Point bracket it.
			Point = Point + 1
			If Variable = "Lift_Coef" Then
				Interpolate = Lift_Coef(Point - 1, K) + (((Lift_Coef(Point, K) - Lift_Coef(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			ElseIf Variable = "Drag_Coef" Then 
				Interpolate = Drag_Coef(Point - 1, K) + (((Drag_Coef(Point, K) - Drag_Coef(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			ElseIf Variable = "Pitch_Mom_25" Then 
				Interpolate = Pitch_Mom_25(Point - 1, K) + (((Pitch_Mom_25(Point, K) - Pitch_Mom_25(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			Else 
				Interpolate = Reynolds(Point - 1, K) + (((Reynolds(Point, K) - Reynolds(Point - 1, K)) * (Angle - Alpha(Point - 1, K))) / (Alpha(Point, K) - Alpha(Point - 1, K)))
			End If 
			
		End If 
		
		Exit Function
L0: 
	End Function
	
	'*************************************************************************************************************
	' PrintDocument_PrintPage
	'     This is used to dump the graph into a printer.
	'
	Private Sub PrintDocument_PrintPage(ByVal sender As Object, _
										ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		' This bitmap only supplies the size and DPI used for scaling. It is replaced by the
		' clipboard image below, so the printed size follows Picture1's size minus 10 pixels.
		Dim BMP As Bitmap = New Bitmap(Picture1.Width - 10, Picture1.Height - 10)
		BMP.SetResolution(96, 96)
		
		Dim rect As Rectangle = e.MarginBounds
		Dim HorizontalDPI, VerticalDPI As Single
		HorizontalDPI = BMP.HorizontalResolution
		VerticalDPI = BMP.VerticalResolution
		' rf scales the bitmap to 95% of the width within the margins. Using the same rf for both
		' sides keeps the aspect ratio. Since PageUnit is Inch, bm is in inches: margins 650
		' hundredths apart and 96 DPI give 0.95 * 650 / 96 ≈ 6.43 inches wide.
		Dim rf As Double = 0.95 * rect.Width / BMP.Width
		Dim bm As SizeF = New SizeF(rf * BMP.Width / HorizontalDPI, _
									rf * BMP.Height / VerticalDPI)
		
		e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
		e.Graphics.PageUnit = GraphicsUnit.Inch
		' Clearing first means an older clipboard image is never printed. If Redraw leaves no
		' image, GetImage returns Nothing.
		My.Computer.Clipboard.Clear()
		' Redraw runs with mnuPrint checked, and the check must be cleared straight after so later
		' on-screen redraws are unaffected.
		mnuPrint.Checked = True
		Call Redraw()
		mnuPrint.Checked = False
		BMP = My.Computer.Clipboard.GetImage()
		' The clipboard is emptied again, so anything the user had copied is lost by printing.
		My.Computer.Clipboard.Clear()
		e.Graphics.DrawImage(BMP, _
							 rect.Left / 100.0F, _
							 rect.Top / 100.0F, _
							 bm.Width, _
							 bm.Height)
		' The graph is always printed on a single page.
		e.HasMorePages = False
	End Sub
	
	Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
		Try
			Dim PrintDocument1 As PrintDocument = New PrintDocument
			AddHandler PrintDocument1.PrintPage, _
						AddressOf PrintDocument_PrintPage
			
			PrintDocument1.DefaultPageSettings.Landscape = False
			
			Dim PageMargins As Printing.Margins = _
				New Printing.Margins(100, 100, 100, 100)
			
			PrintDocument1.DefaultPageSettings.Margins = PageMargins
			
			PrintDialog1.Document = PrintDocument1
			Dim PrintResult As DialogResult = PrintDialog1.ShowDialog()
			If PrintResult = Windows.Forms.DialogResult.OK Then
				' Printing happens only when the dialog returns OK.
				PrintDocument1.Print()
			End If 
		Catch Ex As Exception
			MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuPrint_Click subroutine." & vbCrLf & "Please report all errors to support@wingsoft.example")
		End Try
		
	End Sub
	
End Class
