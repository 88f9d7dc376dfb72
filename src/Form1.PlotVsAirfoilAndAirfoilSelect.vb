' Draws data curves and grid lines into the display picture boxes, maps the angle-of-attack scroll
' bar to A_O_A, and switches among three airfoil slots. The plotting routines share one layout: a
' value fraction of 0 to 1 maps across 10% to 90% of the picture width, and up from a baseline at
' 95% of the height. They draw through the PaintEventArgs they receive, so they run inside a paint
' handler. The slot handlers set Airfoil and Num_Airfoil, which the scroll code uses to index the
' shared Alpha table. Rescale_Alpha_Adjust_Bar sets the bar's range, which the scroll handler then
' converts back to an angle.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Draws Variable as a connected polyline against the current airfoil's profile x positions.
	''' Each x is divided by Chord and scaled into the LeftSide..RightSide window. Each y is scaled
	''' into the Lower..Upper window. Variable is indexed in step with Air_Foil_Profile_X, starting
	''' at 1.
	''' </summary>
	Private Sub Plot_VS_Airfoil(ByRef e As PaintEventArgs, ByRef J As Integer, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Color_Code As Integer, ByVal ParamArray Variable() As Double)

		On Error GoTo ErrorHandler

		Dim White As Integer
		Dim Red As Integer
		Dim J_Right As Integer
		Dim J_Left As Integer
		Dim P As Double
		Dim P_Left As Double
		Dim U As Double
		Dim U_Left As Double
		Dim Line_Plot As Integer
		Dim Line_Plot_Left As Integer
		Dim ColorLoop As Integer

		Dim MyPen1 As Pen

		MyPen1 = New Pen(Color.FromArgb(255, 0, 0, 0))
		' Every segment uses this one thin-width pen, and only its colour changes inside the loop.
		MyPen1.Width = Parameter_Screen_Thin_Width

		' The first point always uses the absolute value. For example, x/chord 0.5 in a 0..1
		' window gives P_Left 0.5, and Variable(1) of -0.4 over a range of 2 gives U_Left 0.2.
		P_Left = (Air_Foil_Profile_X(1, Airfoil) / Chord(Airfoil) - LeftSide) / (RightSide - LeftSide)
		U_Left = Math.Abs(Variable(1)) / (Upper - Lower)
		' Integer conversion rounds. For a 500-wide picture, P 0.5 gives 0.8*0.5*500+50 = 250. For
		' a 400-high picture, U 0.5 gives 380-160 = 220, measured down from the top.
		J_Left = 0.8 * P_Left * frmDisplay.Picture1.Width + 0.1 * frmDisplay.Picture1.Width
		Line_Plot_Left = 0.95 * frmDisplay.Picture1.Height - 0.8 * U_Left * frmDisplay.Picture1.Height
		' Point 1 is used as the starting point above, so the loop walks points 2 through
		' 2*Foil_Data_Count-1, joining each one to the point before it.
		For ColorLoop = 2 To 2 * Foil_Data_Count(Airfoil) - 1
			P = (Air_Foil_Profile_X(ColorLoop, Airfoil) / Chord(Airfoil) - LeftSide) / (RightSide - LeftSide)
			' Where x/chord rises from the previous point, the value is offset by Lower. Otherwise
			' its magnitude is used, so the two directions along the profile are scaled
			' differently.
			If Air_Foil_Profile_X(ColorLoop - 1, Airfoil) / Chord(Airfoil) < Air_Foil_Profile_X(ColorLoop, Airfoil) / Chord(Airfoil) Then
				U = (Variable(ColorLoop) - Lower) / (Upper - Lower)
			Else
				U = Math.Abs(Variable(ColorLoop)) / (Upper - Lower)
			End If
			' Color_Code sets the blue channel and 255 minus it sets the red channel. So 0 gives
			' pure red, 255 gives pure blue, and 128 gives a purple.
			White = Color_Code
			Red = 255 - Color_Code
			J_Right = 0.8 * P * frmDisplay.Picture1.Width + 0.1 * frmDisplay.Picture1.Width
			Line_Plot = 0.95 * frmDisplay.Picture1.Height - 0.8 * U * frmDisplay.Picture1.Height
			MyPen1.Color = Color.FromArgb(255, Red, 0, White)
			' A segment is drawn only when its right end lies below 20% of the height. With a
			' height of 400, a Line_Plot of 80 or less is skipped.
			If Line_Plot > 0.2 * frmDisplay.Picture1.Height Then
				e.Graphics.DrawLine(MyPen1, J_Left, Line_Plot_Left, J_Right, Line_Plot)
			End If
			' The start point advances even when a segment was skipped, so the next segment begins
			' from the clipped point rather than the last drawn one.
			J_Left = J_Right
			Line_Plot_Left = Line_Plot
		Next ColorLoop

		MyPen1.Dispose()
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_VS_Airfoil subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
		' The pen is created before any drawing, so it is disposed on the error path as well.
		If MyPen1 IsNot Nothing Then MyPen1.Dispose()
	End Sub

	''' <summary>
	''' Draws one vertical grid line at fraction X1 of the plot width and labels it with Number
	''' below its lower end.
	''' </summary>
	Public Sub Plot_Vertical_Grid_Line(ByRef e As PaintEventArgs, ByRef X1 As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)

		Dim Plot_Px1, Plot_Px2, Plot_Py1, Plot_Py2 As Integer
		Dim MyFont As New Font("Arial", Screen_Font_Size)
		Dim MyFormat As New StringFormat
		Dim Label As String
		Dim Rcf As Rectangle
		Dim MyBrush As SolidBrush
		Dim MyPen As Pen

		MyBrush = New SolidBrush(Color.FromArgb(255, 0, 0, 0))

		MyFormat.Alignment = StringAlignment.Center

		On Error GoTo ErrorHandler

		MyPen = New Pen(Color.FromArgb(255, Red, Green, Blue))

		' The checked menu chooses which picture's size sets the coordinates. The three graph
		' modes use frmDisplay, with a top at 15%. Alpha mode uses frmAngleOfAttackAdjustment,
		' with a top at 5%. If none is checked, all four coordinates stay 0.
		If mnuGraphVsAlpha.Checked Or mnuLiftVsDrag.Checked Or mnuGraphVelocityVsAirfoil.Checked Then
			Plot_Px1 = 0.1 * frmDisplay.Picture1.Width + 0.8 * X1 * frmDisplay.Picture1.Width
			Plot_Py1 = 0.15 * frmDisplay.Picture1.Height
			Plot_Px2 = 0.1 * frmDisplay.Picture1.Width + 0.8 * X1 * frmDisplay.Picture1.Width
			Plot_Py2 = 0.95 * frmDisplay.Picture1.Height
		Else
			If mnuAlpha.Checked Then
				Plot_Px1 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width + 0.8 * X1 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py1 = 0.05 * frmAngleOfAttackAdjustment.Picture1.Height
				Plot_Px2 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width + 0.8 * X1 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py2 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height
			End If
		End If

		e.Graphics.DrawLine(MyPen, Plot_Px1, Plot_Py1, Plot_Px2, Plot_Py2)

		' The label box is three font heights wide and centred horizontally on the line. It sits a
		' fifth of a font height below the line's bottom end.
		Rcf.X = Plot_Px2 - 3 * MyFont.GetHeight() / 2
		Rcf.Y = Plot_Py2 + 0.2 * MyFont.GetHeight()
		Rcf.Width = 3 * MyFont.GetHeight()
		Rcf.Height = MyFont.GetHeight()

		' Lift-vs-drag axes get four decimals. The other modes round to whole numbers, so 12.6
		' prints as 13.
		If mnuLiftVsDrag.Checked Then
			Label = FormatNumber(Number, 4)
		Else
			Label = FormatNumber(Number, 0)
		End If

		e.Graphics.DrawString(Label, MyFont, MyBrush, Rcf, MyFormat)

		MyPen.Dispose()
		MyBrush.Dispose()
		MyFont.Dispose()
		MyFormat.Dispose()
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Vertical_Grid_Line subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' Draws a horizontal grid line at value fraction Y and puts its Number label to the left of
	''' the plot.
	''' </summary>
	Public Sub Plot_Horizontal_Grid_Line_Left(ByRef e As PaintEventArgs, ByRef Y As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
		Dim Plot_Px1, Plot_Px2, Plot_Py1, Plot_Py2 As Integer
		Dim MyFont As New Font("Arial", Screen_Font_Size)
		Dim MyFormat As New StringFormat
		Dim Label As String
		Dim Rcf As Rectangle
		Dim MyBrush As SolidBrush
		Dim MyPen As Pen

		MyBrush = New SolidBrush(Color.FromArgb(255, 0, 0, 0))

		MyFormat.Alignment = StringAlignment.Far

		On Error GoTo ErrorHandler

		MyPen = New Pen(Color.FromArgb(255, Red, Green, Blue))

		Label = FormatNumber(Number, 2)
		If mnuGraphVsAlpha.Checked Or mnuLiftVsDrag.Checked Or mnuGraphVelocityVsAirfoil.Checked Then
			Plot_Px1 = 0.9 * frmDisplay.Picture1.Width
			' In the graph modes, Y 0.25 on a 400-high picture gives 380-80 = 300. The alpha
			' branch scales by 0.9 instead of 0.8, so it spans more of its picture.
			Plot_Py1 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
			Plot_Px2 = 0.1 * frmDisplay.Picture1.Width
			Plot_Py2 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
		Else
			If mnuAlpha.Checked Then
				Plot_Px1 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py1 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
				Plot_Px2 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py2 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
			End If
		End If

		' A grid line whose value is within 0.001 of zero is drawn thick, which marks the zero
		' axis.
		If Math.Abs(Number) < 0.001 Then
			MyPen.Width = Parameter_Screen_Thick_Width
		Else
			MyPen.Width = Parameter_Screen_Thin_Width
		End If

		e.Graphics.DrawLine(MyPen, Plot_Px1, Plot_Py1, Plot_Px2, Plot_Py2)

		' The label is right-aligned in a box ending 2 pixels left of the line's left end. It is
		' raised by 0.6 font height so the text sits roughly centred on the line.
		Rcf.X = Plot_Px2 - 3 * MyFont.GetHeight() - 2
		Rcf.Y = Plot_Py2 - 0.6 * MyFont.GetHeight()
		Rcf.Width = 3 * MyFont.GetHeight()
		Rcf.Height = MyFont.GetHeight()

		' This three-decimal text is the one drawn.
		Label = FormatNumber(Number, 3)

		e.Graphics.DrawString(Label, MyFont, MyBrush, Rcf, MyFormat)

		MyPen.Dispose()
		MyBrush.Dispose()
		MyFont.Dispose()
		MyFormat.Dispose()
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line_Left subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' Same geometry as the left variant, but the line runs from left to right and the label goes
	''' on the right side. The pen keeps its default width, so there is no thick zero line here.
	''' </summary>
	Public Sub Plot_Horizontal_Grid_Line_Right(ByRef e As PaintEventArgs, ByRef Y As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
		Dim Plot_Px1, Plot_Px2, Plot_Py1, Plot_Py2 As Integer
		Dim MyFont As New Font("Arial", Screen_Font_Size)
		Dim MyFormat As New StringFormat
		Dim Label As String
		Dim Rcf As Rectangle
		Dim MyBrush As SolidBrush
		Dim MyPen As Pen

		MyBrush = New SolidBrush(Color.FromArgb(255, 0, 0, 0))

		MyFormat.Alignment = StringAlignment.Far

		On Error GoTo ErrorHandler

		MyPen = New Pen(Color.FromArgb(255, Red, Green, Blue))

		If mnuGraphVsAlpha.Checked Or mnuLiftVsDrag.Checked Or mnuGraphVelocityVsAirfoil.Checked Then
			Plot_Px1 = 0.1 * frmDisplay.Picture1.Width
			Plot_Py1 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
			Plot_Px2 = 0.9 * frmDisplay.Picture1.Width
			Plot_Py2 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
		Else
			If mnuAlpha.Checked Then
				Plot_Px1 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py1 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
				Plot_Px2 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py2 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
			End If
		End If

		e.Graphics.DrawLine(MyPen, Plot_Px1, Plot_Py1, Plot_Px2, Plot_Py2)

		' The box starts at the line's right end and the text is right-aligned within it. So the
		' number ends three font heights to the right of the plot.
		Rcf.X = Plot_Px2
		Rcf.Y = Plot_Py2 - 0.7 * MyFont.GetHeight()
		Rcf.Width = 3 * MyFont.GetHeight()
		Rcf.Height = MyFont.GetHeight()

		Label = FormatNumber(Number, 3)

		e.Graphics.DrawString(Label, MyFont, MyBrush, Rcf, MyFormat)

		MyPen.Dispose()
		MyBrush.Dispose()
		MyFont.Dispose()
		MyFormat.Dispose()
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line_Right subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' Draws an unlabelled horizontal line at fraction Y with the same mode-dependent geometry as
	''' the labelled variants.
	''' </summary>
	Public Sub Plot_Horizontal_Grid_Line(ByRef e As PaintEventArgs, ByRef Y As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
		Dim Plot_Px1, Plot_Px2, Plot_Py1, Plot_Py2 As Integer

		On Error GoTo ErrorHandler

		Dim MyPen As Pen

		MyPen = New Pen(Color.FromArgb(255, Red, Green, Blue))

		If mnuGraphVsAlpha.Checked Or mnuLiftVsDrag.Checked Or mnuGraphVelocityVsAirfoil.Checked Then
			Plot_Px1 = 0.1 * frmDisplay.Picture1.Width
			Plot_Py1 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
			Plot_Px2 = 0.9 * frmDisplay.Picture1.Width
			Plot_Py2 = 0.95 * frmDisplay.Picture1.Height - 0.8 * Y * frmDisplay.Picture1.Height
		Else
			If mnuAlpha.Checked Then
				Plot_Px1 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py1 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
				Plot_Px2 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
				Plot_Py2 = 0.95 * frmAngleOfAttackAdjustment.Picture1.Height - 0.9 * Y * frmAngleOfAttackAdjustment.Picture1.Height
			End If
		End If

		e.Graphics.DrawLine(MyPen, Plot_Px1, Plot_Py1, Plot_Px2, Plot_Py2)

		MyPen.Dispose()
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' Converts the scroll position into A_O_A and redraws the current airfoil along with any
	''' selected smoothing points.
	''' </summary>
	Private Sub Alpha_Adjust_Bar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Alpha_Adjust_Bar.Scroll

		Dim I As Integer
		Dim Temp As Integer
		Dim Alpha_Max_Col As Integer
		Dim Temp_Max As Double

		Alpha_Max_Col = 0

		On Error GoTo ErrorHandler

		' Finds the slot with the largest last-row Alpha, searching from a floor of -20*Degree. If
		' no slot exceeds that floor, or none is loaded, column 0 is used.
		If Num_Airfoil > 0 Then
			Temp_Max = (-20) * Degree
			For I = 0 To Num_Airfoil - 1
				If Temp_Max < Alpha(Num_Alpha, I) Then
					Temp_Max = Alpha(Num_Alpha, I)
					Alpha_Max_Col = I
				End If
			Next I
		End If

		If Not Rescale_Flag Then
			' Bar units are hundredths of Degree below the largest Alpha. With a maximum of
			' 10*Degree and NewValue 250, A_O_A = (1000-250)/100*Degree = 7.5*Degree.
			A_O_A = Degree * ((100 * Alpha(Num_Alpha, Alpha_Max_Col) / Degree) - eventArgs.NewValue) / 100
		End If

		' Redrawing needs data in the current slot. While Rescale_Flag is set, both A_O_A and the
		' display are left alone.
		If (Not Foil_Data_Count(Airfoil) = 0) And (Not Rescale_Flag) Then
			Call Display()

			If mnuSmoothSelected Then
				' The swap is written back to the shared SmoothFirst and SmoothLast, so the range
				' stays ascending for later callers too.
				If SmoothFirst > SmoothLast Then
					Temp = SmoothFirst
					SmoothFirst = SmoothLast
					SmoothLast = Temp
				End If

				For I = SmoothFirst To SmoothLast
					If SmoothSelected(I) Then
						Call CoordinateDraw(I)
					End If
				Next I
				' The selected line is drawn after Display and the points, so it lies on top of
				' the fresh redraw.
				Call SelectedLineDraw()
			End If
		End If
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Alpha_Adjust_Bar_Change subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' Sizes the scroll bar to span from the smallest first-row Alpha to the largest last-row Alpha
	''' across the loaded slots, then parks it at the low-angle end.
	''' </summary>
	Private Sub Rescale_Alpha_Adjust_Bar()
		Dim I As Integer
		Dim Alpha_Max_Col As Integer
		Dim Alpha_Min_Col As Integer
		Dim Temp_Max As Double
		Dim Temp_Min As Double

		On Error GoTo ErrorHandler

		' The seeds of plus and minus 20*Degree mean any Alpha outside that span replaces them.
		' Slots beyond Num_Airfoil are ignored.
		Temp_Min = 20 * Degree
		Temp_Max = (-20) * Degree
		For I = 0 To Num_Airfoil - 1
			If Temp_Min > Alpha(0, I) Then
				Temp_Min = Alpha(0, I)
				Alpha_Min_Col = I
			End If
			If Temp_Max < Alpha(Num_Alpha, I) Then
				Temp_Max = Alpha(Num_Alpha, I)
				Alpha_Max_Col = I
			End If
		Next I

		' The flag stays raised while Maximum and Value change, so the scroll handler makes no
		' change to A_O_A or the display meanwhile.
		Rescale_Flag = True

		' A scroll bar only reaches Maximum-LargeChange+1, so LargeChange-1 is added. For a
		' minimum of -5, a maximum of 15 and LargeChange 10, Maximum is 2000+9 = 2009 and the top
		' reachable value is 2000.
		Alpha_Adjust_Bar.Maximum = CDbl((Alpha(Num_Alpha, Alpha_Max_Col) - Alpha(0, Alpha_Min_Col)) * 100 / Degree + Alpha_Adjust_Bar.LargeChange - 1)
		Alpha_Adjust_Bar.Value = Alpha_Adjust_Bar.Maximum - Alpha_Adjust_Bar.LargeChange + 1
		' This yields the maximum minus the full span, which is the minimum Alpha. That matches
		' the scroll handler's mapping at this bar value.
		A_O_A = (Alpha(Num_Alpha, Alpha_Max_Col) - (Alpha_Adjust_Bar.Maximum - Alpha_Adjust_Bar.LargeChange + 1) * Degree / 100)

		Rescale_Flag = False
		Exit Sub

ErrorHandler:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Rescale_Alpha_Adjust_Bar subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
	End Sub

	''' <summary>
	''' The menu forwards to the button, so both routes run the same selection handler.
	''' </summary>
	Public Sub mnuAirfoil_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoil_1.Click
		btnAirfoil1.Select()
		btnAirfoil1.PerformClick()
	End Sub

	''' <summary>
	''' Makes slot 0 current. Num_Airfoil counts the current slot plus each other slot holding data.
	''' </summary>
	Private Sub Airfoil1_Select_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAirfoil1.Click

		Dim I As Integer
		mnuAirfoil_1.Checked = True
		mnuAirfoil_2.Checked = False
		mnuAirfoil_3.Checked = False
		Airfoil = 0
		Num_Airfoil = 1
		For I = 1 To 2
			If Not (Foil_Data_Count(I) = 0) Then
				Num_Airfoil = Num_Airfoil + 1
			End If
		Next I
		' The form and the large picture are refreshed before the current slot is drawn, or
		' blanked if it has no data.
		Me.Refresh()
		Big_Picture.Refresh()
		If Not (Foil_Data_Count(0) = 0) Then
			Display()
		Else
			Call BlankDisplay()
		End If
	End Sub

	''' <summary>
	''' Slot 2 is reachable only when slot 0 holds data. Otherwise the selection falls back to slot
	''' 0 and buttons 2 and 3 are disabled.
	''' </summary>
	Public Sub mnuAirfoil_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoil_2.Click
		btnAirfoil2.Enabled = True
		If Foil_Data_Count(0) = 0 Then
			mnuAirfoil_1.Checked = True
			mnuAirfoil_2.Checked = False
			mnuAirfoil_3.Checked = False
			btnAirfoil2.Enabled = False
			btnAirfoil3.Enabled = False
			btnAirfoil1.Select()
			btnAirfoil1.PerformClick()
		Else
			btnAirfoil2.Select()
			btnAirfoil2.PerformClick()

		End If
	End Sub

	''' <summary>
	''' Makes slot 1 current and counts it plus each of slots 0 and 2 that hold data.
	''' </summary>
	Private Sub Airfoil2_Select_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAirfoil2.Click
		Dim I As Integer
		mnuAirfoil_1.Checked = False
		mnuAirfoil_2.Checked = True
		mnuAirfoil_3.Checked = False
		Airfoil = 1
		Num_Airfoil = 1
		' Step 2 visits only slots 0 and 2, skipping the current slot.
		For I = 0 To 2 Step 2
			If Not (Foil_Data_Count(I) = 0) Then
				Num_Airfoil = Num_Airfoil + 1
			End If
		Next I
		Me.Refresh()
		Big_Picture.Refresh()
		If Not (Foil_Data_Count(1) = 0) Then
			Display()
		Else
			Call BlankDisplay()
		End If
	End Sub

	''' <summary>
	''' Slots fill in order, so the third is offered only when the first two hold data. Otherwise
	''' the selection drops back to the earliest slot that is empty.
	''' </summary>
	Public Sub mnuAirfoil_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoil_3.Click
		btnAirfoil3.Enabled = True
		If Foil_Data_Count(0) = 0 Then
			mnuAirfoil_1.Checked = True
			mnuAirfoil_2.Checked = False
			mnuAirfoil_3.Checked = False
			btnAirfoil2.Enabled = False
			btnAirfoil3.Enabled = False
			btnAirfoil1.Select()
			btnAirfoil1.PerformClick()
		Else
			If Foil_Data_Count(1) = 0 Then
				mnuAirfoil_1.Checked = False
				mnuAirfoil_2.Checked = True
				mnuAirfoil_3.Checked = False
				btnAirfoil3.Enabled = False
				btnAirfoil2.Select()
				btnAirfoil2.PerformClick()
			Else
				btnAirfoil3.Select()
				btnAirfoil3.PerformClick()
			End If
		End If
	End Sub

	''' <summary>
	''' Makes slot 2 current.
	''' </summary>
	Private Sub Airfoil3_Select_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAirfoil3.Click
		mnuAirfoil_1.Checked = False
		mnuAirfoil_2.Checked = False
		mnuAirfoil_3.Checked = True
		Airfoil = 2
		' The count is fixed at 3, because the menu route reaches here only when slots 0 and 1
		' both hold data.
		Num_Airfoil = 3
		Me.Refresh()
		Big_Picture.Refresh()
		If Not (Foil_Data_Count(2) = 0) Then
			Display()
		Else
			Call BlankDisplay()
		End If
	End Sub
End Class
