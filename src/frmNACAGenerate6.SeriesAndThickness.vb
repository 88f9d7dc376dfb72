' Builds a NACA 6-series style airfoil for the current Airfoil slot and draws it on
' Form1.Big_Picture. On load, the slot's header, data-file name and coordinates are copied into
' the *_Save globals, and the controls are filled from the shared NACA_* parameters. Every control
' handler writes one of those shared values and calls Calculate. Calculate rebuilds the name, the
' thickness distribution, the mean line from up to three load terms and the 51-point contour, then
' redraws. Handlers that change the series set NACA_Type and call Read_Data_File before Calculate,
' which reads NACA_Thickness_Table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmNACAGenerate6
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Reloads the picture from the clipboard, which Calculate fills with its last rendering, then
	''' opens HelpNaca6.htm from the Help folder under Current_Directory.
	''' </summary>
	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		ShellExecute(0, vbNullString, "HelpNaca6.htm", vbNullString, Current_Directory & "Help\", 1)
		
	End Sub
	
	''' <summary>
	''' The slot's values are copied before Calculate runs, because Calculate overwrites Header,
	''' Data_File, Foil_Data_Count and the coordinate arrays for this Airfoil.
	''' </summary>
	Private Sub frmNACAGenerate6_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		On Error GoTo ErrorHandler
		
		
		Header_Save = Header(Airfoil) : Data_File_Save = Data_File(Airfoil)
		
		Foil_Data_Count_Save = Foil_Data_Count(Airfoil)
		Dim n As Integer
		For n = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X_Save(n) = Air_Foil_Data_X(n, Airfoil)
			Air_Foil_Data_Y_Save(n) = Air_Foil_Data_Y(n, Airfoil)
		Next 
		
		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20
		
		Thickness.Text = "Maximum thickness: " & FormatNumber(NACA_Thickness, 1) & " Percent Of Chord"
		' Scroll bars hold scaled integers: thickness times 10 (12.5% becomes 125), design Cl
		' times 1000 (0.4 becomes 400) and mean-line a times 100 (0.6 becomes 60).
		Thickness_Bar.Value = NACA_Thickness * 10
		
		Design_Lift1.Text = FormatNumber(NACA_Design_Cl(1), 3)
		Design_Lift2.Text = FormatNumber(NACA_Design_Cl(2), 3)
		Design_Lift3.Text = FormatNumber(NACA_Design_Cl(3), 3)
		
		Design_Lift1_Bar.Value = NACA_Design_Cl(1) * 1000
		Design_Lift2_Bar.Value = NACA_Design_Cl(2) * 1000
		Design_Lift3_Bar.Value = NACA_Design_Cl(3) * 1000
		
		MeanLine1.Text = FormatNumber(NACA_MeanLine(1), 2)
		MeanLine2.Text = FormatNumber(NACA_MeanLine(2), 2)
		MeanLine3.Text = FormatNumber(NACA_MeanLine(3), 2)
		
		MeanLine1_Bar.Value = NACA_MeanLine(1) * 100
		MeanLine2_Bar.Value = NACA_MeanLine(2) * 100
		MeanLine3_Bar.Value = NACA_MeanLine(3) * 100
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		
		' Codes 670 and 747 have a fixed thickness, so their thickness controls are disabled. Any
		' unrecognised code falls back to 630.
		If NACA_Type = 630 Then
			NACA63.Checked = True
		ElseIf NACA_Type = 631 Then 
			NACA63A.Checked = True
		ElseIf NACA_Type = 640 Then 
			NACA64.Checked = True
		ElseIf NACA_Type = 641 Then 
			NACA64A.Checked = True
		ElseIf NACA_Type = 650 Then 
			NACA65.Checked = True
		ElseIf NACA_Type = 651 Then 
			NACA65A.Checked = True
		ElseIf NACA_Type = 660 Then 
			NACA66.Checked = True
		ElseIf NACA_Type = 670 Then 
			Thickness_Bar.Enabled = False
			Thickness.Enabled = False
			NACA67.Checked = True
		ElseIf NACA_Type = 747 Then 
			Thickness_Bar.Enabled = False
			Thickness.Enabled = False
			NACA747.Checked = True
		Else
			NACA_Type = 630
			NACA63.Checked = True
		End If
		
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Calculate")
		
	End Sub
	''' <summary>
	''' Recomputes the whole airfoil from the shared NACA_* values and the loaded thickness table,
	''' then writes it into the Airfoil slot and redraws it.
	''' </summary>
	Private Sub Calculate()
		
		Dim alpha_0, alpha_1 As Double
		
		Dim PSI_0(3) As Double
		Dim PSI_1(3) As Double
		
		Dim PSI_0_I(3) As Double
		Dim PSI_1_I(3) As Double
		
		Dim dCm_d_alpha As Double
		Dim dCd_d_alpha As Double
		
		Dim di As Double
		Dim C_m0 As Double
		
		Dim i1, i2, i3, i4, n As Integer
		
		Dim thick As Double
		Dim t As Double
		Dim t_c(8) As Double
		
		Dim X As Double
		
		Dim y(51) As Double
		Dim X_u(51) As Double
		
		Dim gradient As Double
		
		Dim x_offset As Integer
		Dim array_v_start As Integer
		Dim array_v_end As Integer
		Dim thick_2 As Double
		Dim array_u_end As Integer
		
		Dim x_d(26) As Double
		Dim dthick_d(26) As Double
		
		Dim table_1(26, 8) As Double

		Dim dthick_d_table(26) As Double
		
		' The buffer is allocated and cleared before error trapping starts, so a failure here is
		' not routed to ErrorHandler.
		Dim W As New System.Drawing.SolidBrush(System.Drawing.Color.White)
		Dim black_pen As New System.Drawing.Pen(System.Drawing.Color.FromARGB(255, 0, 0, 0), Airfoil_Screen_Width)
		
		Dim MyBuffer As BufferedGraphicsContext
		Dim WorkSurface As BufferedGraphics
		MyBuffer = BufferedGraphicsManager.Current
		WorkSurface = MyBuffer.Allocate(Form1.Big_Picture.CreateGraphics, Form1.Big_Picture.DisplayRectangle)
		With WorkSurface.Graphics
			.FillRectangle(W, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
		End With
		
		On Error GoTo ErrorHandler
		
		
		' While ErrorFlag is set, the header is blanked and nothing is computed or drawn.
		If ErrorFlag Then
			Header(Airfoil) = ""
			Exit Sub
		End If
		
		' Percent to fraction: 12 becomes 0.12.
		t = NACA_Thickness / 100
		
		PSI_1(1) = NACA_Design_Cl(1)
		PSI_1(2) = NACA_Design_Cl(2)
		PSI_1(3) = NACA_Design_Cl(3)
		
		PSI_0(1) = NACA_MeanLine(1)
		PSI_0(2) = NACA_MeanLine(2)
		PSI_0(3) = NACA_MeanLine(3)
		
		If NACA63.Checked Then
			Header(Airfoil) = "NACA 63-"
		End If
		If NACA63A.Checked Then
			Header(Airfoil) = "NACA 63A-"
		End If
		If NACA64.Checked Then
			Header(Airfoil) = "NACA 64-"
		End If
		If NACA64A.Checked Then
			Header(Airfoil) = "NACA 64A-"
		End If
		If NACA65.Checked Then
			Header(Airfoil) = "NACA 65-"
		End If
		If NACA65A.Checked Then
			Header(Airfoil) = "NACA 65A-"
		End If
		If NACA66.Checked Then
			Header(Airfoil) = "NACA 66-"
		End If
		' The 67 and 747 series ignore the slider and force 15% thickness, both locally and in
		' NACA_Thickness.
		If NACA67.Checked Then
			Header(Airfoil) = "NACA 67-"
			t = 15 / 100
			Thickness.Text = "Maximum thickness: 15.0 Percent Of Chord"
			NACA_Thickness = 15
		End If
		If NACA747.Checked Then
			Header(Airfoil) = "NACA 747A-"
			t = 15 / 100
			Thickness.Text = "Maximum thickness: 15.0 Percent Of Chord"
			NACA_Thickness = 15
		End If

        ' With one load term, the name is prefix + Cl digit + thickness. For example Cl=0.4 and
        ' t=0.12 give 4.0-Int(4.001)=0 and Int(12.01)=12, so the name is "NACA 64-412". Cl=0.25
        ' leaves 0.5, so it is written as "(0.250)".
        If PSI_1(2) = 0 And PSI_1(3) = 0 Then
            If PSI_1(1) * 10 - Int((PSI_1(1) + 0.0001) * 10) > 0.00999 Or PSI_1(1) < 0 Then
                Header(Airfoil) = Header(Airfoil) & "(" & FormatNumber(PSI_1(1), 3) & ")"
            Else
                Header(Airfoil) = Header(Airfoil) & FormatNumber(PSI_1(1) * 10, 0)
            End If
            If Math.Abs(Int((t + 0.0001) * 100) - t * 100) > 0.0001 Then
                Header(Airfoil) = Header(Airfoil) & "(" & FormatNumber(t * 100, 1) & ")"
            Else
                Header(Airfoil) = Header(Airfoil) & FormatNumber(t * 100, 0)
            End If

            ' The a value is added only for a partial-chord loading on a cambered section.
            If PSI_0(1) < 1 And PSI_1(1) <> 0 Then Header(Airfoil) = Header(Airfoil) & " a=" & FormatNumber(PSI_0(1), 2)
        Else
            ' With several load terms, the name becomes "0" + thickness followed by one "(Cl=..
            ' a=..)" group for each nonzero term.
            If Math.Abs(Int((t + 0.0001) * 100) - t * 100) > 0.0001 Then
                Header(Airfoil) = Header(Airfoil) & "0" & "(" & FormatNumber(t * 100, 1) & ")"
            Else
                Header(Airfoil) = Header(Airfoil) & "0" & FormatNumber(t * 100, 0)
            End If

            For n = 1 To 3
                If PSI_1(n) <> 0 Then
                    If PSI_1(n) * 10 - Int((PSI_1(n) + 0.0001) * 10) > 0.00999 Or PSI_1(n) < 0 Then
                        Header(Airfoil) = Header(Airfoil) & "(Cl=" & FormatNumber(PSI_1(n), 3)
                    Else
                        Header(Airfoil) = Header(Airfoil) & "(Cl=" & FormatNumber(PSI_1(n) * 10, 0)
                    End If
                    Header(Airfoil) = Header(Airfoil) & " a=" & FormatNumber(PSI_0(n), 2) & ")"
                End If
            Next n
        End If
		
		Data_File(Airfoil) = Header(Airfoil) & ".dat"
		Name_Label.Text = Header(Airfoil)
		
		' The mean-line formulas take Log(a), Log(1-a) and divide by 1-a, so a is nudged off
		' exactly 0 and 1.
		For n = 1 To 3
			If PSI_0(n) = 0 Then
				PSI_0(n) = 1.0E-12
			End If
			If PSI_0(n) = 1 Then
				PSI_0(n) = 0.999999999999
			End If
		Next n
		
		' For the fixed-thickness series, table column 1 is x and column 2 is the half-thickness,
		' taken from rows 2 to 27.
		If NACA67.Checked = True Or NACA747.Checked = True Then 
			For i1 = 1 To 26
				x_d(i1) = NACA_Thickness_Table(i1 + 1, 1)
				dthick_d(i1) = NACA_Thickness_Table(i1 + 1, 2)
			Next 
		Else
			' Otherwise row 1 holds eight thickness headings in percent, and rows 2 to 27 hold x
			' plus eight half-thickness columns.
			For i1 = 1 To 8
				t_c(i1) = NACA_Thickness_Table(1, i1 + 1)
			Next 
			
			For i1 = 1 To 26
				x_d(i1) = NACA_Thickness_Table(i1 + 1, 1)
				
				For i2 = 1 To 8
					table_1(i1, i2) = NACA_Thickness_Table(i1 + 1, i2 + 1)
				Next 
			Next 
			' The loop scans the headings. On an exact match it copies that column. If t is above
			' the heading it moves on; otherwise it interpolates linearly from the previous
			' column. For example, headings 12 and 15 with t=13.5 give the midpoint. At i2=1 the
			' previous index is 0, which stays 0. If t is above all eight headings, dthick_d stays
			' 0.
			i2 = 1
			Do While i2 < 9
				If System.Math.Abs(t * 100 - t_c(i2)) < 0.001 Then
					For i1 = 1 To 26
						dthick_d(i1) = table_1(i1, i2)
					Next 
					i2 = 9
				ElseIf t * 100 > t_c(i2) Then 
					i2 = i2 + 1
				Else
					For i1 = 2 To 25
						dthick_d(i1) = table_1(i1, i2 - 1) + (table_1(i1, i2) - table_1(i1, i2 - 1)) * (t * 100 - t_c(i2 - 1)) / (t_c(i2) - t_c(i2 - 1))
					Next 
					' Only the interpolated branch forces the leading and trailing points to zero
					' thickness.
					dthick_d(26) = 0
					dthick_d(1) = 0
					i2 = 9
				End If
			Loop 
		End If
		' Table values are in percent of chord, so they are scaled to fractions.
		For i1 = 1 To 26
			x_d(i1) = x_d(i1) / 100
			dthick_d(i1) = dthick_d(i1) / 100
		Next 
		
		' These are the integration constants g and h of the standard NACA a-series mean line, one
		' pair per load term, with a = PSI_0 and design Cl = PSI_1.
		For i2 = 1 To 3
			PSI_0_I(i2) = -(PSI_0(i2) ^ 2 * (0.5 * System.Math.Log(PSI_0(i2)) - 0.25) + 0.25) / (1 - PSI_0(i2))
			PSI_1_I(i2) = (0.5 * (1 - PSI_0(i2)) ^ 2 * System.Math.Log(1 - PSI_0(i2)) - 0.25 * (1 - PSI_0(i2)) ^ 2) / (1 - PSI_0(i2)) + PSI_0_I(i2)
		Next 
		
		' The camber at stations 2 to 25 is the sum of the three a-series mean lines. Stations 1
		' and 26 are skipped because the formula takes Log(X) and Log(1-X).
		i3 = 25
		i1 = 2
		For i4 = 27 To 50 Step 1
			X = x_d(i1)
			dthick_d_table(i1) = 0
			For i2 = 1 To 3
				di = System.Math.Abs(PSI_0(i2) - X)
				' Clamping |a-x| avoids Log(0) when a station lies exactly at a.
				If di < 0.00001 Then di = 0.00001
				dthick_d_table(i1) = dthick_d_table(i1) + PSI_1(i2) * ((0.5 * (PSI_0(i2) - X) ^ 2 * System.Math.Log(di) - 0.5 * (1 - X) ^ 2 * System.Math.Log(1 - X) + 0.25 * (1 - X) ^ 2 - 0.25 * (PSI_0(i2) - X) ^ 2) / (1 - PSI_0(i2)) - X * System.Math.Log(X) + PSI_0_I(i2) - PSI_1_I(i2) * X) / (2 * Pi * (PSI_0(i2) + 1))
			Next 
			i3 = i3 - 1
			i1 = i1 + 1
		Next 
		' The thickness is laid perpendicular to the camber line. The sines and cosines of the
		' slopes of the segments before and after each station are averaged. The upper surface
		' fills indices 27 to 50 outward from the leading edge, and the lower surface fills 25
		' down to 2.
		i3 = 25
		i1 = 2
		For i4 = 27 To 50 Step 1
			alpha_0 = Form1.ATAN3(dthick_d_table(i1) - dthick_d_table(i1 - 1), x_d(i1) - x_d(i1 - 1))
			alpha_1 = Form1.ATAN3(dthick_d_table(i1 + 1) - dthick_d_table(i1), x_d(i1 + 1) - x_d(i1))
			X_u(i4) = x_d(i1) - dthick_d(i1) * (System.Math.Sin(alpha_0) + System.Math.Sin(alpha_1)) / 2
			X_u(i3) = x_d(i1) + dthick_d(i1) * (System.Math.Sin(alpha_0) + System.Math.Sin(alpha_1)) / 2
			y(i4) = dthick_d_table(i1) + dthick_d(i1) * (System.Math.Cos(alpha_0) + System.Math.Cos(alpha_1)) / 2
			y(i3) = dthick_d_table(i1) - dthick_d(i1) * (System.Math.Cos(alpha_0) + System.Math.Cos(alpha_1)) / 2
			i3 = i3 - 1
			i1 = i1 + 1
		Next 
		' Indices 1 and 51 are the trailing edge at x=1 and index 26 is the leading edge at x=0,
		' so the contour runs from the trailing edge along the lower surface, round the nose, and
		' back along the upper surface.
		X_u(1) = 1
		y(1) = 0
		X_u(26) = 0
		y(26) = 0
		X_u(51) = 1
		y(51) = 0
		
		' These sums start from terms built on the last camber segment (stations 25 to 26). The
		' loop below adds rectangle-rule integrals of the camber times three x-weight functions
		' over stations 2 to 25.
		dCm_d_alpha = (-0.467) * dthick_d_table(25) + 0.0472 * (dthick_d_table(26) - dthick_d_table(25)) / (x_d(26) - x_d(25))
		dCd_d_alpha = 0.964 * dthick_d_table(25) - 0.0954 * (dthick_d_table(26) - dthick_d_table(25)) / (x_d(26) - x_d(25))
		
		C_m0 = 0
		i1 = 2
		Do 
			gradient = 1 / (Pi * (1 - x_d(i1)) * (x_d(i1) * (1 - x_d(i1))) ^ 0.5)
			thick = (1 - 2 * x_d(i1)) / (x_d(i1) * (1 - x_d(i1))) ^ 0.5
			thick_2 = (1 - 2 * x_d(i1)) / (2 * Pi * (x_d(i1) * (1 - x_d(i1))) ^ 1.5)
			dCd_d_alpha = dCd_d_alpha + dthick_d_table(i1) * gradient * (x_d(i1) - x_d(i1 - 1))
			C_m0 = C_m0 + dthick_d_table(i1) * thick * (x_d(i1) - x_d(i1 - 1))
			dCm_d_alpha = dCm_d_alpha + dthick_d_table(i1) * thick_2 * (x_d(i1) - x_d(i1 - 1))
			i1 = i1 + 1
		Loop Until i1 > 25
		
		' The displayed ideal lift, pitch moment and zero-lift angle, in degrees, are all derived
		' from the three integrals above.
		Theodorsen.Text = "'Ideal' Lift Coefficient: " & FormatNumber(2 * Pi * (dCm_d_alpha + dCd_d_alpha), 3) & "      'Ideal' Pitch Moment: " & FormatNumber(2 * C_m0 - Pi * dCd_d_alpha / 2, 3) & "      Angle of Zero Lift: " & FormatNumber(-dCd_d_alpha * 180 / Pi, 3)
		
		' X is shifted so the chord is centred on zero, then scaled by Chord. With Chord=100, x=1
		' is stored as 50.
		Foil_Data_Count(Airfoil) = 51
		For i3 = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(i3, Airfoil) = (X_u(i3) - 0.5) * Chord(Airfoil)
			Air_Foil_Data_Y(i3, Airfoil) = y(i3) * Chord(Airfoil)
		Next 
		
		' Draw the airfoil on the screen
		
		Scale_Factor = 0.95 * Form1.Big_Picture.Width
		' The chord spans 95% of the picture width, centred horizontally, with the chord line
		' three quarters of the way down.
		Center_X = Form1.Big_Picture.Width / 2
		Center_Y = 3 * Form1.Big_Picture.Height / 4
		
		Call Form1.Airfoil_Draw(0, WorkSurface)
		
		' The mean line is drawn over the airfoil as 25 segments. Y is negated because screen y
		' grows downward.
		x_offset = (x_d(1) - 0.5) * Scale_Factor + Center_X
		array_v_start = -dthick_d_table(1) * Scale_Factor + Center_Y
		
		For n = 2 To 26
			array_v_end = (x_d(n) - 0.5) * Scale_Factor + Center_X
			array_u_end = -dthick_d_table(n) * Scale_Factor + Center_Y
			WorkSurface.Graphics.DrawLine(black_pen, x_offset, array_v_start, array_v_end, array_u_end)
			x_offset = array_v_end
			array_v_start = array_u_end
		Next 
		
		' The buffer is rendered to the screen and also into a bitmap 10 pixels smaller, which
		' replaces the clipboard contents. mnuHelp_Click reads that bitmap back.
		WorkSurface.Render(Form1.Big_Picture.CreateGraphics)
		
		Dim MyVariable As System.Drawing.Bitmap = New System.Drawing.Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
		My.Computer.Clipboard.Clear()
		
		Using grfx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(MyVariable)
			WorkSurface.Render(grfx)
			My.Computer.Clipboard.SetImage(MyVariable)
		End Using
		WorkSurface.Dispose()
		W.Dispose()
		black_pen.Dispose()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Calculate")
		
	End Sub
	''' <summary>
	''' Each series handler sets the thickness controls' enabled state and the NACA_Type code,
	''' reloads the table, and then recomputes.
	''' </summary>
	Private Sub NACA63_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA63.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 630
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA63)")
		
	End Sub
	Private Sub NACA63A_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA63A.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 631
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA63A)")
		
	End Sub
	Private Sub NACA64_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA64.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 640
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA64)")
		
	End Sub
	Private Sub NACA64A_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA64A.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 641
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA64A)")
		
	End Sub
	Private Sub NACA65_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA65.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 650
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA65)")
		
	End Sub
	Private Sub NACA65A_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA65A.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 651
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA65A)")
		
	End Sub
	Private Sub NACA66_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA66.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = True
		Thickness.Enabled = True
		NACA_Type = 660
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA66)")
		
	End Sub
	''' <summary>
	''' The 67 series has a fixed thickness, so the thickness controls are disabled.
	''' </summary>
	Private Sub NACA67_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA67.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = False
		Thickness.Enabled = False
		NACA_Type = 670
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA67)")
		
	End Sub
	Private Sub NACA747_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NACA747.Click
		
		On Error GoTo ErrorHandler
		
		
		Thickness_Bar.Enabled = False
		Thickness.Enabled = False
		NACA_Type = 747
		Read_Data_File()
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.FoilType_Click(NACA747)")
		
	End Sub
	''' <summary>
	''' The scroll value is thickness times 10, so 125 becomes 12.5%.
	''' </summary>
	Private Sub Thickness_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Thickness_Bar.Scroll
		Dim NewIndex As Short = eventArgs.NewValue
		
		On Error GoTo ErrorHandler
		
		
		Thickness.Text = "Maximum thickness: " & FormatNumber(NewIndex / 10, 1) & " Percent Of Chord"
		NACA_Thickness = NewIndex / 10
		
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Thickness_Bar_Change")
		
	End Sub
	Private Sub Thickness_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Thickness.Click
		
		On Error GoTo ErrorHandler
		
		
		Dim dvalue As Double
		
		' A non-numeric entry makes CDbl raise an error, which goes to ErrorHandler. Values
		' outside 6 to 25 are ignored without any change.
		dvalue = CDbl(InputBox("Thickness"))
		
		If dvalue < 6 Or dvalue > 25 Then Exit Sub
		Thickness.Text = "Maximum thickness: " & FormatNumber(dvalue, 1) & " Percent Of Chord"
		NACA_Thickness = dvalue
		' The bar is kept in step with the typed value, using the same times-10 scale.
		Thickness_Bar.Value = dvalue * 10
		
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Thickness_Click")
		
	End Sub
	Private Sub Design_Lift1_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Design_Lift1_Bar.Scroll
		Dim NewIndex As Short = eventArgs.NewValue
		
		On Error GoTo ErrorHandler
		
		
		' The scroll value is Cl times 1000, so 400 becomes 0.4.
		NACA_Design_Cl(1) = NewIndex / 1000
		Design_Lift1.Text = FormatNumber(NACA_Design_Cl(1), 3)
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Design_Lift1_Bar_Change")
		
	End Sub
	Private Sub Design_Lift1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Design_Lift1.Click
		
		On Error GoTo ErrorHandler
		
		
		Dim dvalue As Double
		
		dvalue = CDbl(InputBox("Design Lift Coefficient"))
		
		' Entries outside -1 to 1 are ignored. Accepted values are mirrored onto the bar times
		' 1000.
		If dvalue < -1 Or dvalue > 1 Then Exit Sub
		
		NACA_Design_Cl(1) = dvalue
		Design_Lift1.Text = FormatNumber(dvalue, 3)
		Design_Lift1_Bar.Value = dvalue * 1000
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Design_Lift1_Click")
		
	End Sub
	Private Sub Design_Lift2_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Design_Lift2_Bar.Scroll
		Dim NewIndex As Short = eventArgs.NewValue
		
		On Error GoTo ErrorHandler
		
		
		NACA_Design_Cl(2) = NewIndex / 1000
		Design_Lift2.Text = FormatNumber(NACA_Design_Cl(2), 3)
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Design_Lift2_Bar_Change")
		
	End Sub
	Private Sub Design_Lift2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Design_Lift2.Click
		
		On Error GoTo ErrorHandler
		
		
		Dim dvalue As Double
		
		dvalue = CDbl(InputBox("Design Lift Coefficient"))
		
		If dvalue < -1 Or dvalue > 1 Then Exit Sub
		
		NACA_Design_Cl(2) = dvalue
		Design_Lift2.Text = FormatNumber(dvalue, 3)
		Design_Lift2_Bar.Value = dvalue * 1000
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Design_Lift2_Click")
		
	End Sub
	''' <summary>
	''' Same scaling as the first term: the value is divided by 1000 and stored as the third load
	''' term's design Cl.
	''' </summary>
	Private Sub Design_Lift3_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Design_Lift3_Bar.Scroll
		Dim NewIndex As Short = eventArgs.NewValue
		
		On Error GoTo ErrorHandler
		
		
		NACA_Design_Cl(3) = NewIndex / 1000
		Design_Lift3.Text = FormatNumber(NACA_Design_Cl(3), 3)
		Calculate()
		
		Exit Sub
		
ErrorHandler: 
		
		Form1.SaveAllParametersOnError("frmNACAGenerate6.Design_Lift3_Bar_Change")
		
	End Sub
End Class
