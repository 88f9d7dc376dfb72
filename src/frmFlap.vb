Option Strict Off
Option Explicit On

''' <summary>
''' Deflects a plain control surface (Flap_Type 1): both surfaces aft of BreakPoint_X turn about
''' (Hinge_X, Hinge_Y) by Flap_Angle degrees, trailing edge down positive. The section is always
''' rebuilt from its un-flapped original, so repeated edits do not compound. While the dialog is
''' closed the hinge and break values are fractions of chord; OK hands them on in the point
''' arrays' frame, because Form1.mnuFlap_Click turns them back into fractions.
''' </summary>
Friend Class frmFlap
	Inherits System.Windows.Forms.Form

	Dim Foil_Data_Count_Save As Integer
	Dim Header_Save As String
	Dim Air_Foil_Data_X_Save(250) As Double
	Dim Air_Foil_Data_Y_Save(250) As Double
	Dim Hinge_X_Save, Hinge_Y_Save, BreakPoint_X_Save, Flap_Angle_Save As Double
	' The un-flapped section as x/c from the leading edge and y/c, in the point arrays' order.
	Dim Base_Count As Integer
	Dim Base_X(250), Base_Y(250) As Double
	' y/c where the break cuts the lower (0) and upper (1) surface, for the preview marker.
	Dim Cut_Y(1) As Double

	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		ShellExecute(0, vbNullString, "HelpFlap.htm", vbNullString, Current_Directory & "Help\", 1)
	End Sub

	Public Sub frmFlap_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrorHandler
		Dim i As Integer

		Header_Save = Header(Airfoil)
		Foil_Data_Count_Save = Foil_Data_Count(Airfoil)
		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X_Save(i) = Air_Foil_Data_X(i, Airfoil)
			Air_Foil_Data_Y_Save(i) = Air_Foil_Data_Y(i, Airfoil)
		Next i
		Hinge_X_Save = Hinge_X(Airfoil)
		Hinge_Y_Save = Hinge_Y(Airfoil)
		BreakPoint_X_Save = BreakPoint_X(Airfoil)
		Flap_Angle_Save = Flap_Angle(Airfoil)

		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20

		' A flapped section starts again from its stored original (at most 150 points, which is
		' why Form1 lets it past its limit); any other section is its own original.
		If Flap_Creation_Flag(Airfoil) Then
			Base_Count = Original_Foil_Data_Count(Airfoil)
			For i = 1 To Base_Count
				Base_X(i) = Original_Air_Foil_Data_X(i, Airfoil)
				Base_Y(i) = Original_Air_Foil_Data_Y(i, Airfoil)
			Next i
		Else
			Base_Count = Foil_Data_Count(Airfoil)
			For i = 1 To Base_Count
				Base_X(i) = Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil) + 0.5
				Base_Y(i) = Air_Foil_Data_Y(i, Airfoil) / Chord(Airfoil)
			Next i
		End If

		Name_Label.Text = Header(Airfoil)
		' The bars hold thousandths of chord and tenths of a degree. Setting Value raises no Scroll,
		' so the first preview is drawn here.
		Hinge_Bar.Value = System.Math.Round(Hinge_X(Airfoil) * 1000)
		HingeY_Bar.Value = System.Math.Round(Hinge_Y(Airfoil) * 1000)
		BreakPoint_Bar.Value = System.Math.Round(BreakPoint_X(Airfoil) * 1000)
		Angle_Bar.Value = System.Math.Round(Flap_Angle(Airfoil) * 10)
		Calculate()
		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmFlap.frmFlap_Load")
	End Sub

	''' <summary>
	''' Rebuilds Air_Foil_Data_X/Y of the current Airfoil from the original and the flap values,
	''' then draws it with the hinge and break marked and copies the picture to the clipboard.
	''' </summary>
	Private Sub Calculate()
		Dim i, k, LE, Side, m, n(1) As Integer
		Dim Px(251), Py(251), Sx(251, 1), Sy(251, 1) As Double
		Dim bmp As Bitmap
		Dim Context As BufferedGraphicsContext
		Dim DL As BufferedGraphics
		Dim White_Brush As New SolidBrush(Color.White)
		Dim Mark_Pen As New Pen(Color.Red, 1)

		On Error GoTo ErrorHandler

		Hinge_Label.Text = "Hinge position: " & FormatNumber(Hinge_X(Airfoil), 3) & " of chord"
		HingeY_Label.Text = "Hinge height: " & FormatNumber(Hinge_Y(Airfoil), 3) & " of chord"
		BreakPoint_Label.Text = "Break point: " & FormatNumber(BreakPoint_X(Airfoil), 3) & " of chord"
		Angle_Label.Text = "Deflection: " & FormatNumber(Flap_Angle(Airfoil), 1) & " degrees (trailing edge down +)"

		' The leading edge is the foremost point; each surface is cut from there back to the trailing
		' edge, the lower one (0) running backwards through the point order.
		LE = 1
		For i = 2 To Base_Count
			If Base_X(i) < Base_X(LE) Then LE = i
		Next i
		For Side = 0 To 1
			m = If(Side = 0, LE, Base_Count - LE + 1)
			For k = 1 To m
				i = If(Side = 0, LE - k + 1, LE + k - 1)
				Px(k) = Base_X(i)
				Py(k) = Base_Y(i)
			Next k
			Build_Surface(Px, Py, m, Sx, Sy, Side, n(Side))
		Next Side

		' Trailing edge -> lower surface -> leading edge -> upper surface -> trailing edge.
		Foil_Data_Count(Airfoil) = n(0) + n(1) - 1
		For i = 1 To Foil_Data_Count(Airfoil)
			If i <= n(0) Then
				Air_Foil_Data_X(i, Airfoil) = (Sx(n(0) - i + 1, 0) - 0.5) * Chord(Airfoil)
				Air_Foil_Data_Y(i, Airfoil) = Sy(n(0) - i + 1, 0) * Chord(Airfoil)
			Else
				Air_Foil_Data_X(i, Airfoil) = (Sx(i - n(0) + 1, 1) - 0.5) * Chord(Airfoil)
				Air_Foil_Data_Y(i, Airfoil) = Sy(i - n(0) + 1, 1) * Chord(Airfoil)
			End If
		Next i

		Context = BufferedGraphicsManager.Current
		DL = Context.Allocate(Form1.Big_Picture.CreateGraphics, Form1.Big_Picture.DisplayRectangle)
		DL.Graphics.FillRectangle(White_Brush, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
		Scale_Factor = System.Math.Round(0.95 * Form1.Big_Picture.Width)
		Center_X = System.Math.Round(Form1.Big_Picture.Width / 2.0#)
		Center_Y = System.Math.Round(3 * Form1.Big_Picture.Height / 4.0#)
		Call Form1.Airfoil_Draw(0, DL)
		' The break is a line across the section, the hinge a small circle.
		DL.Graphics.DrawLine(Mark_Pen, CInt((BreakPoint_X(Airfoil) - 0.5) * Scale_Factor + Center_X), CInt(-Cut_Y(0) * Scale_Factor + Center_Y), CInt((BreakPoint_X(Airfoil) - 0.5) * Scale_Factor + Center_X), CInt(-Cut_Y(1) * Scale_Factor + Center_Y))
		DL.Graphics.DrawEllipse(Mark_Pen, CInt((Hinge_X(Airfoil) - 0.5) * Scale_Factor + Center_X - Circle_Screen_Small), CInt(-Hinge_Y(Airfoil) * Scale_Factor + Center_Y - Circle_Screen_Small), CInt(2 * Circle_Screen_Small), CInt(2 * Circle_Screen_Small))
		DL.Render(Form1.Big_Picture.CreateGraphics)
		bmp = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
		My.Computer.Clipboard.Clear()
		Using g As Graphics = Graphics.FromImage(bmp)
			DL.Render(g)
			My.Computer.Clipboard.SetImage(bmp)
		End Using
		DL.Dispose()
		White_Brush.Dispose()
		Mark_Pen.Dispose()
		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmFlap.Calculate")
	End Sub

	''' <summary>
	''' One surface, Px/Py(1..m) from the leading edge to the trailing edge, becomes
	''' Sx/Sy(1..n, Side): the part ahead of the break, then the part aft of it turned about the
	''' hinge. On the closing side (the turned cut lies ahead of the fixed one) the overlap is cut
	''' away at the crossing of the two, or else at the cut face; on the opening side the gap is
	''' closed by an arc about the hinge, one point per 2 degrees or less.
	''' </summary>
	Private Sub Build_Surface(ByRef Px() As Double, ByRef Py() As Double, ByVal m As Integer, ByRef Sx(,) As Double, ByRef Sy(,) As Double, ByVal Side As Integer, ByRef n As Integer)
		Dim Rx(251), Ry(251) As Double
		Dim i, j, k, nf, nm, Steps As Integer
		Dim t, c, s, Den, u, v, a0, r, dx, dy As Double

		c = System.Math.Cos(Flap_Angle(Airfoil) * Degree)
		s = System.Math.Sin(Flap_Angle(Airfoil) * Degree)

		' Fixed points ahead of the break and the cut itself (interpolated), then the turned points
		' from the cut on.
		k = 2
		Do While Px(k) < BreakPoint_X(Airfoil) And k < m
			k = k + 1
		Loop
		For i = 1 To k - 1
			Sx(i, Side) = Px(i) : Sy(i, Side) = Py(i)
		Next i
		nf = k
		t = (BreakPoint_X(Airfoil) - Px(k - 1)) / (Px(k) - Px(k - 1))
		Sx(nf, Side) = BreakPoint_X(Airfoil)
		Sy(nf, Side) = Py(k - 1) + t * (Py(k) - Py(k - 1))
		Cut_Y(Side) = Sy(nf, Side)
		Rx(1) = Sx(nf, Side) : Ry(1) = Sy(nf, Side)
		nm = 1
		For i = k To m
			If Px(i) > BreakPoint_X(Airfoil) Then
				nm = nm + 1
				Rx(nm) = Px(i) : Ry(nm) = Py(i)
			End If
		Next i
		' Clockwise turn about the hinge, so a positive angle moves the trailing edge down.
		For i = 1 To nm
			dx = Rx(i) - Hinge_X(Airfoil)
			dy = Ry(i) - Hinge_Y(Airfoil)
			Rx(i) = Hinge_X(Airfoil) + dx * c + dy * s
			Ry(i) = Hinge_Y(Airfoil) - dx * s + dy * c
		Next i

		' The first turned segment (nearest the cut) that crosses a fixed segment ends the fixed
		' part at the crossing; the turned points go on from that segment's far end.
		For j = 1 To nm - 1
			For i = nf - 1 To 1 Step -1
				Den = (Sx(i + 1, Side) - Sx(i, Side)) * (Ry(j + 1) - Ry(j)) - (Sy(i + 1, Side) - Sy(i, Side)) * (Rx(j + 1) - Rx(j))
				If Den <> 0 Then
					u = ((Rx(j) - Sx(i, Side)) * (Ry(j + 1) - Ry(j)) - (Ry(j) - Sy(i, Side)) * (Rx(j + 1) - Rx(j))) / Den
					v = ((Rx(j) - Sx(i, Side)) * (Sy(i + 1, Side) - Sy(i, Side)) - (Ry(j) - Sy(i, Side)) * (Sx(i + 1, Side) - Sx(i, Side))) / Den
					If u > 0 And u <= 1 And v >= 0 And v < 1 Then
						n = i + 1
						Sx(n, Side) = Sx(i, Side) + u * (Sx(n, Side) - Sx(i, Side))
						Sy(n, Side) = Sy(i, Side) + u * (Sy(n, Side) - Sy(i, Side))
						GoTo Turned_Part
					End If
				End If
			Next i
		Next j

		' No crossing: the opening side gets the arc; on a closing side the turned points ahead of
		' the cut face are dropped below.
		j = 0
		n = nf
		If Rx(1) > Sx(nf, Side) Then
			a0 = System.Math.Atan2(Sy(nf, Side) - Hinge_Y(Airfoil), Sx(nf, Side) - Hinge_X(Airfoil))
			r = System.Math.Sqrt((Sx(nf, Side) - Hinge_X(Airfoil)) ^ 2 + (Sy(nf, Side) - Hinge_Y(Airfoil)) ^ 2)
			Steps = Int(System.Math.Abs(Flap_Angle(Airfoil)) / 2) + 1
			For k = 1 To Steps - 1
				n = n + 1
				Sx(n, Side) = Hinge_X(Airfoil) + r * System.Math.Cos(a0 - Flap_Angle(Airfoil) * Degree * k / Steps)
				Sy(n, Side) = Hinge_Y(Airfoil) + r * System.Math.Sin(a0 - Flap_Angle(Airfoil) * Degree * k / Steps)
			Next k
		End If

Turned_Part:
		For k = j + 1 To nm
			If Rx(k) > Sx(n, Side) Then
				n = n + 1
				Sx(n, Side) = Rx(k) : Sy(n, Side) = Ry(k)
			End If
		Next k
	End Sub

	''' <summary>Takes the flap values from the bars (thousandths of chord, tenths of a degree).</summary>
	Private Sub Read_Bars()
		Hinge_X(Airfoil) = Hinge_Bar.Value / 1000.0#
		Hinge_Y(Airfoil) = HingeY_Bar.Value / 1000.0#
		BreakPoint_X(Airfoil) = BreakPoint_Bar.Value / 1000.0#
		Flap_Angle(Airfoil) = Angle_Bar.Value / 10.0#
		Calculate()
	End Sub

	Private Sub Bar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hinge_Bar.Scroll, HingeY_Bar.Scroll, BreakPoint_Bar.Scroll, Angle_Bar.Scroll
		On Error GoTo ErrorHandler
		' Scroll comes before the bar takes its new value.
		eventSender.Value = eventArgs.NewValue
		Read_Bars()
		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmFlap.Bar_Scroll")
	End Sub

	''' <summary>
	''' A value label takes a typed value in its own units, within the reachable range of its bar
	''' (Maximum - LargeChange + 1).
	''' </summary>
	Private Sub Value_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Hinge_Label.Click, HingeY_Label.Click, BreakPoint_Label.Click, Angle_Label.Click
		On Error GoTo ErrorHandler
		Dim Bar As HScrollBar
		Dim Units As Double
		Dim Typed As Double

		Bar = If(eventSender Is Hinge_Label, Hinge_Bar, If(eventSender Is HingeY_Label, HingeY_Bar, If(eventSender Is BreakPoint_Label, BreakPoint_Bar, Angle_Bar)))
		Units = If(Bar Is Angle_Bar, 10, 1000)
		' An empty or non-numeric entry makes CDbl throw, which goes to the error handler.
		Typed = System.Math.Round(CDbl(InputBox(eventSender.Text, , )) * Units)
		If Typed >= Bar.Minimum And Typed <= Bar.Maximum - Bar.LargeChange + 1 Then
			Bar.Value = Typed
			Read_Bars()
		Else
			MsgBox("The allowable range is between" & vbCrLf & CStr(Bar.Minimum / Units) & " and " & CStr((Bar.Maximum - Bar.LargeChange + 1) / Units) & ".")
		End If
		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmFlap.Value_Click")
	End Sub

	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		Dim i As Integer

		' The original is kept chord-relative for the next opening.
		Original_Foil_Data_Count(Airfoil) = Base_Count
		For i = 1 To Base_Count
			Original_Air_Foil_Data_X(i, Airfoil) = Base_X(i)
			Original_Air_Foil_Data_Y(i, Airfoil) = Base_Y(i)
		Next i
		Flap_Creation_Flag(Airfoil) = True
		Hinge_X(Airfoil) = (Hinge_X(Airfoil) - 0.5) * Chord(Airfoil)
		BreakPoint_X(Airfoil) = (BreakPoint_X(Airfoil) - 0.5) * Chord(Airfoil)
		Hinge_Y(Airfoil) = Hinge_Y(Airfoil) * Chord(Airfoil)
		Recalculation_Flag = True
		Call BlankDisplay()
		Me.Close()
	End Sub

	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		Dim i As Integer

		Recalculation_Flag = False
		Call BlankDisplay()
		Header(Airfoil) = Header_Save
		Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(i, Airfoil) = Air_Foil_Data_X_Save(i)
			Air_Foil_Data_Y(i, Airfoil) = Air_Foil_Data_Y_Save(i)
		Next i
		Hinge_X(Airfoil) = Hinge_X_Save
		Hinge_Y(Airfoil) = Hinge_Y_Save
		BreakPoint_X(Airfoil) = BreakPoint_X_Save
		Flap_Angle(Airfoil) = Flap_Angle_Save
		Me.Close()
	End Sub

End Class
