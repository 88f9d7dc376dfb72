Option Strict Off
Option Explicit On

''' <summary>
''' Adds a NACA four-digit mean line, or up to three NACA 6-series a= mean lines, to the current
''' section. The camber is added vertically at each point's x/c, so while Mod_Creation_Flag is set
''' the section it was added to is found again by subtracting the camber of the stored *_Mod
''' settings. Original_Name_Mod keeps that section's Header.
''' </summary>
Friend Class frmMeanLineMod
	Inherits System.Windows.Forms.Form

	Dim Foil_Data_Count_Save As Integer
	Dim Header_Save, Original_Name_Mod_Save As String
	Dim Mod_Creation_Flag_Save, Six_Digit_Mod_Save As Boolean
	Dim Design_Cl_Mod_Save(3), MeanLine_Mod_Save(3), MaxMean_Mod_Save(3), MaxMeanPosition_Mod_Save(3) As Double
	Dim Air_Foil_Data_X_Save(250), Air_Foil_Data_Y_Save(250) As Double
	' The section's ordinates without the added camber, physical like Air_Foil_Data_Y.
	Dim Base_Y(250) As Double
	Dim Lift_Bars(), Line_Bars() As HScrollBar
	Dim Lift_Labels(), Line_Labels() As Label

	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		' The clipboard copy made by Calculate keeps the preview while help is open.
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		ShellExecute(0, vbNullString, "HelpMeanLineMod.htm", vbNullString, Current_Directory & "Help\", 1)
	End Sub

	Private Sub frmMeanLineMod_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer

		On Error GoTo ErrorHandler

		Header_Save = Header(Airfoil)
		Foil_Data_Count_Save = Foil_Data_Count(Airfoil)
		Mod_Creation_Flag_Save = Mod_Creation_Flag(Airfoil)
		Original_Name_Mod_Save = Original_Name_Mod(Airfoil)
		Six_Digit_Mod_Save = Six_Digit_Mod(Airfoil)
		For i = 1 To 3
			Design_Cl_Mod_Save(i) = Design_Cl_Mod(i, Airfoil)
			MeanLine_Mod_Save(i) = MeanLine_Mod(i, Airfoil)
			MaxMean_Mod_Save(i) = MaxMean_Mod(i, Airfoil)
			MaxMeanPosition_Mod_Save(i) = MaxMeanPosition_Mod(i, Airfoil)
		Next i
		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X_Save(i) = Air_Foil_Data_X(i, Airfoil)
			Air_Foil_Data_Y_Save(i) = Air_Foil_Data_Y(i, Airfoil)
			Base_Y(i) = Air_Foil_Data_Y(i, Airfoil)
			' The modification in force is taken off; the settings now stored describe it.
			If Mod_Creation_Flag(Airfoil) Then Base_Y(i) = Base_Y(i) - Camber(Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil) + 0.5) * Chord(Airfoil)
		Next i
		If Not Mod_Creation_Flag(Airfoil) Then Original_Name_Mod(Airfoil) = Header(Airfoil)

		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20

		Lift_Bars = New HScrollBar() {Nothing, Design_Lift1_Bar, Design_Lift2_Bar, Design_Lift3_Bar}
		Line_Bars = New HScrollBar() {Nothing, MeanLine1_Bar, MeanLine2_Bar, MeanLine3_Bar}
		Lift_Labels = New Label() {Nothing, Design_Lift1, Design_Lift2, Design_Lift3}
		Line_Labels = New Label() {Nothing, MeanLine1, MeanLine2, MeanLine3}
		If Six_Digit_Mod(Airfoil) Then SixDigit.Checked = True Else FourDigit.Checked = True

		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.Load")
	End Sub

	''' <summary>
	''' Camber as a fraction of chord at x/c, from the formulas of frmNACAGenerate4 (four-digit,
	''' slot 1) and frmNACAGenerate6 (sum of the three a= mean lines). It is zero off the chord.
	''' </summary>
	Private Function Camber(ByVal X As Double) As Double
		Dim m, p, a, g, h, di As Double
		Dim n As Integer

		Camber = 0
		If X <= 0 Or X >= 1 Then Exit Function
		If Six_Digit_Mod(Airfoil) Then
			For n = 1 To 3
				' a stays strictly between 0 and 1 so Log(a) and the divisions by (1 - a) stay finite.
				a = MeanLine_Mod(n, Airfoil)
				If a < 1.0E-12 Then a = 1.0E-12
				If a > 0.999999999999 Then a = 0.999999999999
				g = -(a ^ 2 * (0.5 * System.Math.Log(a) - 0.25) + 0.25) / (1 - a)
				h = (0.5 * (1 - a) ^ 2 * System.Math.Log(1 - a) - 0.25 * (1 - a) ^ 2) / (1 - a) + g
				di = System.Math.Abs(a - X)
				If di < 0.00001 Then di = 0.00001
				Camber = Camber + Design_Cl_Mod(n, Airfoil) * ((0.5 * (a - X) ^ 2 * System.Math.Log(di) - 0.5 * (1 - X) ^ 2 * System.Math.Log(1 - X) + 0.25 * (1 - X) ^ 2 - 0.25 * (a - X) ^ 2) / (1 - a) - X * System.Math.Log(X) + g - h * X) / (2 * Pi * (a + 1))
			Next n
		Else
			m = MaxMean_Mod(1, Airfoil) / 100
			p = MaxMeanPosition_Mod(1, Airfoil) / 100
			If X < p Then
				Camber = m * (2 * p * X - X ^ 2) / p ^ 2
			Else
				Camber = m * (1 - 2 * p + 2 * p * X - X ^ 2) / (1 - p) ^ 2
			End If
		End If
	End Function

	' What the Header gets after the unmodified name; empty while no camber is added.
	Private Function Mean_Line_Name() As String
		Dim n As Integer

		Mean_Line_Name = ""
		If Not Six_Digit_Mod(Airfoil) Then
			If MaxMean_Mod(1, Airfoil) <> 0 Then Mean_Line_Name = " mean line " & FormatNumber(MaxMean_Mod(1, Airfoil), 2) & " at " & FormatNumber(MaxMeanPosition_Mod(1, Airfoil), 1)
		Else
			For n = 1 To 3
				If Design_Cl_Mod(n, Airfoil) <> 0 Then Mean_Line_Name = Mean_Line_Name & " (Cl=" & FormatNumber(Design_Cl_Mod(n, Airfoil), 3) & " a=" & FormatNumber(MeanLine_Mod(n, Airfoil), 2) & ")"
			Next n
		End If
	End Function

	' Puts the settings on the bars and labels (scaled as in the NACA dialogs); only the chosen
	' family can be changed.
	Private Sub Show_Settings()
		Dim n As Integer

		Frame1.Enabled = Not Six_Digit_Mod(Airfoil)
		Frame3.Enabled = Six_Digit_Mod(Airfoil)
		Frame4.Enabled = Six_Digit_Mod(Airfoil)
		MaxMean.Text = "Maximum displacement: " & FormatNumber(MaxMean_Mod(1, Airfoil), 2)
		MaxMeanPosition.Text = "Chordwise position of the mean line maximum: " & FormatNumber(MaxMeanPosition_Mod(1, Airfoil), 1)
		MaxMean_Bar.Value = System.Math.Round(MaxMean_Mod(1, Airfoil) * 100)
		MaxMeanPos_Bar.Value = System.Math.Round(MaxMeanPosition_Mod(1, Airfoil) * 10)
		For n = 1 To 3
			Lift_Labels(n).Text = FormatNumber(Design_Cl_Mod(n, Airfoil), 3)
			Lift_Bars(n).Value = System.Math.Round(Design_Cl_Mod(n, Airfoil) * 1000)
			Line_Labels(n).Text = FormatNumber(MeanLine_Mod(n, Airfoil), 2)
			Line_Bars(n).Value = System.Math.Round(MeanLine_Mod(n, Airfoil) * 100)
		Next n
	End Sub

	''' <summary>
	''' Adds the camber to the section, names it, and draws it with the added mean line into
	''' Big_Picture and the clipboard.
	''' </summary>
	Private Sub Calculate()
		Dim i As Integer
		Dim X_1, Y_1, X_2, Y_2 As Integer
		Dim bmp As Bitmap
		Dim W As New SolidBrush(Color.White)
		Dim black_pen As New Pen(Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)
		Dim WorkSurface As BufferedGraphics

		On Error GoTo ErrorHandler

		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_Y(i, Airfoil) = Base_Y(i) + Camber(Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil) + 0.5) * Chord(Airfoil)
		Next i
		Header(Airfoil) = Original_Name_Mod(Airfoil) & Mean_Line_Name()
		Name_Label.Text = Header(Airfoil)

		WorkSurface = BufferedGraphicsManager.Current.Allocate(Form1.Big_Picture.CreateGraphics, Form1.Big_Picture.DisplayRectangle)
		WorkSurface.Graphics.FillRectangle(W, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
		Scale_Factor = 0.95 * Form1.Big_Picture.Width
		Center_X = Form1.Big_Picture.Width / 2
		Center_Y = 3 * Form1.Big_Picture.Height / 4
		Call Form1.Airfoil_Draw(0, WorkSurface)

		' The added mean line over the outline, at 51 stations from the leading edge.
		X_1 = -0.5 * Scale_Factor + Center_X
		Y_1 = Center_Y
		For i = 1 To 50
			X_2 = (i / 50 - 0.5) * Scale_Factor + Center_X
			Y_2 = -Camber(i / 50) * Scale_Factor + Center_Y
			WorkSurface.Graphics.DrawLine(black_pen, X_1, Y_1, X_2, Y_2)
			X_1 = X_2
			Y_1 = Y_2
		Next i
		WorkSurface.Render(Form1.Big_Picture.CreateGraphics)

		bmp = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
		My.Computer.Clipboard.Clear()
		Using g As Graphics = Graphics.FromImage(bmp)
			WorkSurface.Render(g)
			My.Computer.Clipboard.SetImage(bmp)
		End Using
		WorkSurface.Dispose()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.Calculate")
	End Sub

	Private Sub Family_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FourDigit.Click, SixDigit.Click
		On Error GoTo ErrorHandler

		Six_Digit_Mod(Airfoil) = eventSender Is SixDigit
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.Family_Click")
	End Sub

	' Any camber moves a position below 10 percent to 10, and no camber sets it to 0, as in
	' frmNACAGenerate4, so the four-digit formula never divides by zero.
	Private Sub Camber_Change(ByVal Value As Double)
		MaxMean_Mod(1, Airfoil) = Value
		If Value > 0 And MaxMeanPosition_Mod(1, Airfoil) < 10 Then MaxMeanPosition_Mod(1, Airfoil) = 10
		If Value = 0 Then MaxMeanPosition_Mod(1, Airfoil) = 0
		Show_Settings()
		Calculate()
	End Sub

	Private Sub MaxMean_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MaxMean_Bar.Scroll
		On Error GoTo ErrorHandler

		Camber_Change(eventArgs.NewValue / 100)

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MaxMean_Bar_Change")
	End Sub

	Private Sub MaxMean_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxMean.Click
		On Error GoTo ErrorHandler

		' An empty or non-numeric entry makes CDbl throw, which goes to the handler.
		Dim Temp As Double = CDbl(InputBox("Displacement"))
		If Temp >= 0 And Temp <= 8 Then Camber_Change(Temp)

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MaxMean_Click")
	End Sub

	Private Sub MaxMeanPos_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MaxMeanPos_Bar.Scroll
		On Error GoTo ErrorHandler

		MaxMeanPosition_Mod(1, Airfoil) = eventArgs.NewValue / 10
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MaxMeanPos_Bar_Change")
	End Sub

	Private Sub MaxMeanPosition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaxMeanPosition.Click
		On Error GoTo ErrorHandler

		Dim Temp As Double = CDbl(InputBox("Chord Position"))
		' 0 and 80 are the reachable ends of MaxMeanPos_Bar (809 - 10 + 1 = 800 tenths).
		If Temp < 0 Or Temp > 80 Then Exit Sub
		MaxMeanPosition_Mod(1, Airfoil) = Temp
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MaxMeanPosition_Click")
	End Sub

	' The slot is the digit after "Design_Lift" in the control's name.
	Private Sub Design_Lift_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Design_Lift1_Bar.Scroll, Design_Lift2_Bar.Scroll, Design_Lift3_Bar.Scroll
		On Error GoTo ErrorHandler

		Design_Cl_Mod(Val(Mid(eventSender.Name, 12)), Airfoil) = eventArgs.NewValue / 1000
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.Design_Lift_Bar_Change")
	End Sub

	Private Sub Design_Lift_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Design_Lift1.Click, Design_Lift2.Click, Design_Lift3.Click
		On Error GoTo ErrorHandler

		Dim Temp As Double = CDbl(InputBox("Design Lift Coefficient"))
		If Temp < -1 Or Temp > 1 Then Exit Sub
		Design_Cl_Mod(Val(Mid(eventSender.Name, 12)), Airfoil) = Temp
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.Design_Lift_Click")
	End Sub

	' The slot is the digit after "MeanLine" in the control's name.
	Private Sub MeanLine_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles MeanLine1_Bar.Scroll, MeanLine2_Bar.Scroll, MeanLine3_Bar.Scroll
		On Error GoTo ErrorHandler

		MeanLine_Mod(Val(Mid(eventSender.Name, 9)), Airfoil) = eventArgs.NewValue / 100
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MeanLine_Bar_Change")
	End Sub

	Private Sub MeanLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeanLine1.Click, MeanLine2.Click, MeanLine3.Click
		On Error GoTo ErrorHandler

		Dim Temp As Double = CDbl(InputBox("Mean Line Designation"))
		If Temp < 0 Or Temp > 1 Then Exit Sub
		MeanLine_Mod(Val(Mid(eventSender.Name, 9)), Airfoil) = Temp
		Show_Settings()
		Calculate()

		Exit Sub

ErrorHandler:
		Form1.SaveAllParametersOnError("frmMeanLineMod.MeanLine_Click")
	End Sub

	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		' The modification stays in force only while it adds camber.
		Mod_Creation_Flag(Airfoil) = Mean_Line_Name() <> ""
		Recalculation_Flag = True
		BlankDisplay()
		Me.Close()
	End Sub

	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		Dim i As Integer

		Recalculation_Flag = False
		BlankDisplay()
		Header(Airfoil) = Header_Save
		Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(i, Airfoil) = Air_Foil_Data_X_Save(i)
			Air_Foil_Data_Y(i, Airfoil) = Air_Foil_Data_Y_Save(i)
		Next i
		' The stored settings describe the camber in the restored points, so they go back too.
		Mod_Creation_Flag(Airfoil) = Mod_Creation_Flag_Save
		Original_Name_Mod(Airfoil) = Original_Name_Mod_Save
		Six_Digit_Mod(Airfoil) = Six_Digit_Mod_Save
		For i = 1 To 3
			Design_Cl_Mod(i, Airfoil) = Design_Cl_Mod_Save(i)
			MeanLine_Mod(i, Airfoil) = MeanLine_Mod_Save(i)
			MaxMean_Mod(i, Airfoil) = MaxMean_Mod_Save(i)
			MaxMeanPosition_Mod(i, Airfoil) = MaxMeanPosition_Mod_Save(i)
		Next i
		Me.Close()
	End Sub
End Class
