' Lets the user shape an airfoil from a displaced circle by dragging six scroll bars, and redraws
' the section and its pressure curve after every change. Load snapshots the current airfoil's
' header, file name and coordinates, pushes the shared Osh_ parameters into the text boxes and
' bars, and calls Calculate. Each scroll handler turns its bar value back into one parameter and
' calls Calculate again. Calculate rewrites the shared arrays for Airfoil in place, so UpdateCalcs
' just closes to keep them, while Cancel writes the snapshot back first.
Imports System.Math

Partial Friend Class frmOshkosh
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Snapshot taken in Load so that Cancel can undo what Calculate writes into the shared arrays;
	''' the save arrays hold indices up to 250.
	''' </summary>
	Dim Foil_Data_Count_Save As Integer
	Dim Header_Save, Data_File_Save As String
	Dim Air_Foil_Data_X_Save(250) As Double
	Dim Air_Foil_Data_Y_Save(250) As Double
	
	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        ' Puts the last picture Calculate copied to the clipboard back into Big_Picture, then
        ' opens the help page from the Help folder under Current_Directory.
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
        ShellExecute(0, vbNullString, "HelpOshkosh.htm", vbNullString, Current_Directory & "Help\", 1)
    End Sub
	
	Public Sub frmOshkosh_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo Errorhandler
		Dim i As Integer
		
		Header_Save = Header(Airfoil) : Data_File_Save = Data_File(Airfoil)
		Foil_Data_Count_Save = Foil_Data_Count(Airfoil)
		For i = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X_Save(i) = Air_Foil_Data_X(i, Airfoil)
			Air_Foil_Data_Y_Save(i) = Air_Foil_Data_Y(i, Airfoil)
		Next i
		
		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20
		
		Xc_Value.Text = FormatNumber(Osh_Xc, 4)
		Yc_Value.Text = FormatNumber(Osh_Yc, 4)
		Xt_Value.Text = FormatNumber(Osh_Xt, 4)
		Yt_Value.Text = FormatNumber(Osh_Yt, 4)
		Angle_Value.Text = FormatNumber(Osh_Angle, 1)
		D_Value.Text = FormatNumber(Osh_D, 3)
        ' Each bar holds its parameter as a scaled integer, and its scroll handler applies the
        ' exact inverse: Osh_Xt = 1.05 gives 1.05*20000 − 20000 = 1000, and Xt_Bar_Change turns
        ' 1000 back into 1 + 1000/20000 = 1.05. Xc is stored negated.
        Xc_Bar.Value = -Osh_Xc * 10000.0#
        Yc_Bar.Value = Osh_Yc * 10000.0#
        Xt_Bar.Value = Osh_Xt * 20000.0# - 20000.0#
        Yt_Bar.Value = Osh_Yt * 10000.0#
        Angle_Bar.Value = (Osh_Angle + 1) * 100.0#
        D_Bar.Value = (Osh_D + 0.8) * 1000.0#
		
		Calculate()
		Exit Sub
		
Errorhandler: 
		' Any error ends Load here and is passed to Form1's error routine.
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	''' <summary>
	''' Maps points of a circle through two complex maps to build the airfoil outline and a surface
	''' value at each point. It overwrites Header, Data_File, Foil_Data_Count and the coordinates
	''' for Airfoil, then draws the section and the curve off-screen.
	''' </summary>
	Sub Calculate()
		Dim i, j As Integer
		Dim X_Vec(251) As Double
		Dim Y_Vec(251) As Double
		Dim Lift_Coef(251) As Double
		Dim Camber_Check As Double
		Dim a, BB, Ca As Double
		Dim KK, Yk, Yn, XX, Xk, Rk, DCb, Cs As Double
		Dim Sn, Cn As Double
		Dim Xmin, Xmax, Angle, DX, U As Double
		Dim Z1Re, Z1Im, Z3Re, Z3Im, Qs As Double
		Dim Z1Mag2 As Double
		
		Dim BMem As System.Drawing.Bitmap
		Dim Screen_Old_X, Screen_Old_Y, Screen_New_X, Screen_New_Y As Integer
		Dim Line_Pen As System.Drawing.Pen
        Dim White_Color As System.Drawing.SolidBrush
		Dim Buffer_Current As BufferedGraphicsContext
		Dim Buffer_Grafix As BufferedGraphics
		Dim Target_Grafix As Graphics
		
		White_Color = New System.Drawing.SolidBrush(Color.White)
        Line_Pen = New System.Drawing.Pen(Color.FromArgb(&HFFs, 0, 0, 0), Airfoil_Screen_Width)
		Buffer_Current = BufferedGraphicsManager.Current
		Target_Grafix = Form1.Big_Picture.CreateGraphics
		Buffer_Grafix = Buffer_Current.Allocate(Target_Grafix, Form1.Big_Picture.DisplayRectangle)
        Buffer_Grafix.Graphics.FillRectangle(White_Color, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
		
		On Error GoTo Errorhandler
		Sn = Sin(Osh_Angle * Degree)
		Cn = Cos(Osh_Angle * Degree)
		
        ' a and BB are the parts of A = (zt − D)(zt − 1), where zt = (Xt, Yt). Each circle point z
        ' is moved to w = z − A/(z − D) and then mapped to w + 1/w, so zt lands on w = 1. Ca is
        ' the circle radius, from (Xc, Yc) to zt.
        a = (Osh_Xt - Osh_D) * (Osh_Xt - 1.0#) - Osh_Yt ^ 2
        BB = Osh_Yt * (Osh_Xt - Osh_D + Osh_Xt - 1.0#)
        Ca = ((Osh_Xt - Osh_Xc) ^ 2 + (Osh_Yt - Osh_Yc) ^ 2) ^ 0.5#
        ' Holds 2π times the circulation term only for the design display; it is overwritten with
        ' a surface value further down.
        Lift_Coef(1) = 2 * Pi * (Sn * (Osh_Xt - Osh_Xc) - Cn * (Osh_Yt - Osh_Yc))
        Camber_Check = 2.21 * Osh_Yt - 1.4 * Osh_Yc
		
		Header(Airfoil) = "Oshkosh (Xc=" & FormatNumber(Osh_Xc, 4) & ")(Yc=" & FormatNumber(Osh_Yc, 4) & ")(Xt=" & FormatNumber(Osh_Xt, 4) & ")(Yt=" & FormatNumber(Osh_Yt, 4) & ")(D=" & FormatNumber(Osh_D, 3) & ")"
		Data_File(Airfoil) = Header(Airfoil) & ".dat"
		Name_Label.Text = Header(Airfoil)
		
		Design_Cl.Text = "Design Lift Coefficient: " & FormatNumber(Lift_Coef(1), 3)
		Design_Cm.Text = "Design Pitch Moment: " & FormatNumber(Camber_Check, 3)
		
		' The circle point at angle zero, right of the centre, becomes point 1; later points with
		' X at or beyond it are dropped.
		XX = Ca + Osh_Xc
		Yk = Osh_Yc
		KK = XX - Osh_D
		DCb = KK * KK + Yk * Yk
		Xk = XX - (a * KK + BB * Yk) / DCb
        Yn = Yk - (BB * KK - a * Yk) / DCb
		Rk = Xk * Xk + Yn * Yn
		X_Vec(1) = Xk + Xk / Rk
        Y_Vec(1) = Yn - Yn / Rk

        ' Points are taken clockwise (at −Angle), in 12° steps near angle zero and 4° steps
        ' elsewhere, ending at 360°.
        Angle = 12 * Degree
        j = 2
		Do While Angle <= 360.0# * Degree
			Cs = Cos(-Angle)
			U = Sin(-Angle)
			XX = Ca * Cs + Osh_Xc
			Yk = Ca * U + Osh_Yc
			KK = XX - Osh_D
			DCb = KK * KK + Yk * Yk
			Xk = XX - (a * KK + BB * Yk) / DCb
            Yn = Yk - (BB * KK - a * Yk) / DCb
			Rk = Xk * Xk + Yn * Yn
			X_Vec(j) = Xk + Xk / Rk
			' Decrementing j lets the next point reuse this slot, so only points whose X lies left
			' of point 1 are kept.
			If X_Vec(j) >= X_Vec(1) Then
				j = j - 1
			Else
                Y_Vec(j) = Yn - Yn / Rk
				' Qs is the squared magnitude of the product of both maps' derivatives, 1 + A/(z −
				' D)² here and 1 − 1/w² below. Each reciprocal is built as the conjugate divided
				' by the squared magnitude.
				Z1Re = KK * KK - Yk * Yk
				Z1Im = 2 * Yk * KK
				Z1Mag2 = DCb ^ 2
				Z3Re = 1.0# + (a * Z1Re + BB * Z1Im) / (Z1Mag2)
				Z3Im = (BB * Z1Re - a * Z1Im) / (Z1Mag2)
				Qs = Z3Re * Z3Re + Z3Im * Z3Im
				
				Z1Re = Xk * Xk - Yn * Yn
				Z1Im = 2 * Xk * Yn
				Z1Mag2 = Z1Re * Z1Re + Z1Im * Z1Im
                Z3Re = 1.0# - (Z1Re) / (Z1Mag2)
                Z3Im = (Z1Im) / (Z1Mag2)
				Qs = Qs * (Z3Re * Z3Re + Z3Im * Z3Im)
				
                ' DX is the speed on the circle, a free-stream part plus the circulation term, so
                ' the stored value is 1 − DX²/Qs. Where Qs ≤ 0.00001 the entry keeps whatever it
                ' held, which is zero if it was never written.
                DX = 2 * (Cn * U - Sn * Cs) + 2 * (Sn * (Osh_Xt - Osh_Xc) - Cn * (Osh_Yt - Osh_Yc)) / Ca
                If Qs > 0.00001 Then
                    Lift_Coef(j) = 1.0# - (DX ^ 2) / Qs
                End If
			End If
            j += 1
            If Angle <= 12 * Degree Or Angle >= 336 * Degree Then
                Angle += 12 * Degree
            Else
                Angle += 4 * Degree
            End If
		Loop 
		' j is one past the last stored point; that slot gets a copy of point 1 below, so the
		' outline closes and the count includes the duplicate.
		Foil_Data_Count(Airfoil) = j
		
		' Point 1 is redone with Cs = 1 and U = 0, so DX reduces to −2·Sn plus the circulation
		' term. If Qs is too small, the value from point 2 is copied instead.
		XX = Ca + Osh_Xc
		Yk = Osh_Yc
		KK = XX - Osh_D
		DCb = KK * KK + Yk * Yk
		Xk = XX - (a * KK + BB * Yk) / DCb
        Yn = Yk - (BB * KK - a * Yk) / DCb
		Rk = Xk * Xk + Yn * Yn
		Z1Re = KK * KK - Yk * Yk
		Z1Im = 2 * Yk * KK
		Z1Mag2 = DCb ^ 2
		Z3Re = 1 + (a * Z1Re + BB * Z1Im) / (Z1Mag2)
		Z3Im = (BB * Z1Re - a * Z1Im) / (Z1Mag2)
		Qs = Z3Re * Z3Re + Z3Im * Z3Im
		Z1Re = Xk * Xk - Yn * Yn
		Z1Im = 2 * Xk * Yn
		Z1Mag2 = Z1Re * Z1Re + Z1Im * Z1Im
		Z3Re = 1 - (Z1Re) / (Z1Mag2)
		Z3Im = (Z1Im) / (Z1Mag2)
		Qs = Qs * (Z3Re * Z3Re + Z3Im * Z3Im)
        DX = -2 * Sn + 2 * (Sn * (Osh_Xt - Osh_Xc) - Cn * (Osh_Yt - Osh_Yc)) / Ca
		If Qs > 0.00001 Then
            Lift_Coef(1) = 1.0# - (DX ^ 2) / Qs
		Else
			Lift_Coef(1) = Lift_Coef(2)
		End If
		
		X_Vec(Foil_Data_Count(Airfoil)) = X_Vec(1)
		Y_Vec(Foil_Data_Count(Airfoil)) = Y_Vec(1)
		Lift_Coef(Foil_Data_Count(Airfoil)) = Lift_Coef(1)
		
		' Xmax ends as the smallest X, since it starts at 1.0 and only falls. Xmin ends as the
		' largest, since it starts at 0 and only rises.
		Xmin = 0
		Xmax = 1.0#
		For i = 1 To Foil_Data_Count(Airfoil)
			If X_Vec(i) < Xmax Then
				Xmax = X_Vec(i)
			End If
			If X_Vec(i) > Xmin Then
				Xmin = X_Vec(i)
			End If
		Next i
		
		For i = 1 To Foil_Data_Count(Airfoil)
            ' X is rescaled to run from −0.5 to 0.5 chords, and Y is scaled by the same span. For
            ' X from −2 to 2, X = 0 gives (0 + 2)/4 − 0.5 = 0.
            Air_Foil_Data_X(i, Airfoil) = Chord(Airfoil) * ((X_Vec(i) - Xmax) / (Xmin - Xmax) - 0.5)
            Air_Foil_Data_Y(i, Airfoil) = Chord(Airfoil) * (Y_Vec(i)) / (Xmin - Xmax)
		Next i
		
        ' These shared values set how Form1.Airfoil_Draw places the section in the buffer, and the
        ' curve below reuses them.
        Scale_Factor = 0.95 * Form1.Big_Picture.Width
        Center_X = Form1.Big_Picture.Width / 2
        Center_Y = 3 * Form1.Big_Picture.Height / 4
        Form1.Airfoil_Draw(0, Buffer_Grafix)
		
		Screen_Old_X = Air_Foil_Data_X(1, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
		' A value of 1 sits at 1.4·Center_Y, and each unit lower rises Scale_Factor/7 pixels up
		' the picture.
		Screen_Old_Y = (Lift_Coef(1) - 1) / 7 * Scale_Factor + 1.4 * Center_Y
		
        For i = 2 To Foil_Data_Count(Airfoil)
            Screen_New_X = Air_Foil_Data_X(i, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X
            Screen_New_Y = (Lift_Coef(i) - 1) / 7 * Scale_Factor + 1.4 * Center_Y
            ' Segments are blue where X increases along the outline and red where it decreases,
            ' which tells the two surfaces apart by direction of travel.
            If Air_Foil_Data_X(i, Airfoil) > Air_Foil_Data_X(i - 1, Airfoil) Then
                Line_Pen.Color = System.Drawing.Color.FromArgb(&HFFs, &H0S, &H0S, &HFFs)
            Else
                Line_Pen.Color = System.Drawing.Color.FromArgb(&HFFs, &HFFs, &H0S, &H0S)
            End If
            ' Only each new end point is clamped into the picture; the first point is drawn as
            ' computed.
            If Screen_New_Y >= Form1.Big_Picture.Height - 1 Then Screen_New_Y = Form1.Big_Picture.Height - 1
            If Screen_New_Y <= 0 Then Screen_New_Y = 1
            Buffer_Grafix.Graphics.DrawLine(Line_Pen, Screen_Old_X, Screen_Old_Y, Screen_New_X, Screen_New_Y)
            Screen_Old_X = Screen_New_X
            Screen_Old_Y = Screen_New_Y
        Next
		
        ' The buffer is shown on screen and also rendered into a bitmap on the clipboard, which
        ' mnuHelp_Click later restores.
        Buffer_Grafix.Render(Target_Grafix)
        BMem = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
		My.Computer.Clipboard.Clear()
		Using g As Graphics = Graphics.FromImage(BMem)
			Buffer_Grafix.Render(g)
            My.Computer.Clipboard.SetImage(BMem)
		End Using
		Buffer_Grafix.Dispose()
		Target_Grafix.Dispose()
		BMem.Dispose()
        White_Color.Dispose()
        Line_Pen.Dispose()

		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
	End Sub
	
	Private Sub Angle_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Angle_Bar.Scroll
		
		On Error GoTo Errorhandler
		' Inverse of the Load scaling; for example, a bar value of 300 gives 300/100 − 1 = 2.0
		' degrees.
		Osh_Angle = eventArgs.NewValue / 100.0# - 1.0#
        Angle_Value.Text = FormatNumber(Osh_Angle, 1)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub D_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles D_Bar.Scroll
		
		On Error GoTo Errorhandler
		' A bar value of 800 gives 800/1000 − 0.8 = 0.
		Osh_D = eventArgs.NewValue / 1000.0# - 0.8
        D_Value.Text = FormatNumber(Osh_D, 3)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub Xc_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Xc_Bar.Scroll
		
		On Error GoTo Errorhandler
		Osh_Xc = -eventArgs.NewValue / 10000.0#
        Xc_Value.Text = FormatNumber(Osh_Xc, 4)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub Xt_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Xt_Bar.Scroll
		
		On Error GoTo Errorhandler
		Osh_Xt = 1.0# + eventArgs.NewValue / 20000.0#
        Xt_Value.Text = FormatNumber(Osh_Xt, 4)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub Yc_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Yc_Bar.Scroll
		
		On Error GoTo Errorhandler
		Osh_Yc = eventArgs.NewValue / 10000.0#
        Yc_Value.Text = FormatNumber(Osh_Yc, 4)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub Yt_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Yt_Bar.Scroll
		
		On Error GoTo Errorhandler
		Osh_Yt = eventArgs.NewValue / 10000.0#
        Yt_Value.Text = FormatNumber(Osh_Yt, 4)
        Calculate()
		Exit Sub
		
Errorhandler: 
		Form1.SaveAllParametersOnError("frmOshkosh.Calculate")
		
	End Sub
	
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        ' Keeps the airfoil that Calculate left in the shared arrays and flags that a
        ' recalculation should follow.
        Recalculation_Flag = True
		BlankDisplay()
		Me.Close()
	End Sub
	
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
        ' Clears the flag so no recalculation follows, then writes the Load snapshot back before
        ' closing.
        Recalculation_Flag = False
		BlankDisplay()
		' Only the header, the file name, the count and the coordinates are restored from the load snapshot.
		Header(Airfoil) = Header_Save : Data_File(Airfoil) = Data_File_Save
		Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
        Dim I As Integer
		For I = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(I, Airfoil) = Air_Foil_Data_X_Save(I)
			Air_Foil_Data_Y(I, Airfoil) = Air_Foil_Data_Y_Save(I)
		Next I
        Me.Close()
	End Sub
End Class
