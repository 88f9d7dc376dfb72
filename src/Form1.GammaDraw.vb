Option Explicit On
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region "Gamma_Draw 3200"
	''' <summary>
	''' Draws one line per surface point, scaled by its interpolated vortex strength, and joins the
	''' line tips into an outline. The pen is created here and disposed before a normal exit.
	''' </summary>
	Private Sub Gamma_Draw(ByRef drawingBuffer As Object)
        Dim Red As Integer
		Dim Blue As Integer
		Dim Green As Integer
		Dim I As Integer
		Dim I1 As Integer
        Dim X As Integer
		Dim X1 As Integer
		Dim X2 As Integer
		Dim Y As Integer
		Dim Y2 As Integer
		Dim Y3 As Integer
		Dim D_10_A As Double
		Dim D_11_A As Double
        Dim Gamma_Color_Code As System.Drawing.Pen
        Dim I_Gamma(Foil_Data_Count(Airfoil) + 1) As Double
        Gamma_Color_Code = New System.Drawing.Pen(Color.FromArgb(255, 0, 0, 0))
        Gamma_Color_Code.Width = Parameter_Screen_Thin_Width
        'For convienance the interpolated AIC matrix data is transfered
        'to a single dimension array I_Gamma.  ONE  row of the  AIC  is interpolated to
        'the  selected tare A_O_A. The  interpolated  ROW  precisely defines
        'the  Row of a given control point( which is the sum total of all of the strengths of all
        'of the  vortex  sheets acting on or at the collocation point) for
        'all  B.V. Elements | when it is  divided  by the airfiol
        'perimeter. In other words, the loss Coefficent of the control point only.
        ' A ghost control point can show the influence of a vortex element at a
        ' point where Loss_Coef_of_Given_Control_Point is not being calculated for.
        On Error GoTo Error_Routine
        For I = 1 To Foil_Data_Count(Airfoil)
            I_Gamma(I) = Interpolate_2(I, Airfoil, "Gamma")
		Next I
		I = 1
		' Rotates the chord-normalised point by A_O_A. With A_O_A = 0, Scale_Factor = 100 and
		' Center = (200,150), the point x = Chord, y = 0 lands at (300,150).
		D_10_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A) + (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A)
		D_11_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A) - (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A)
		X1 = CInt(D_10_A * Scale_Factor) + Center_X
		' Negated because screen Y grows downward.
		Y2 = CInt(-(D_11_A * Scale_Factor)) + Center_Y
		' I1 stays equal to 2*I - 1. Theta is read only at odd indexes, which matches I1 = 2*count
		' - 1 for the last point.
		I1 = 1
		I = 1
        ' Stops at count - 1 so that I + 1 exists. The last point is drawn after the loop.
        Do While I < Foil_Data_Count(Airfoil)
            'If I_Gamma(I) = 0 And I + 1. The + 1 is to be sure that
            'that  the  trailing edge vortex strength value is  1 causing the
            'the loops to operate on  to the  D-Breast side of the  D-Flat
            'of the bottom surface
            If I_Gamma(I) = 0 Then I1 = I1 + 2 : I = I + 1
			D_10_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A) + (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A)
			D_11_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A) - (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A)
			X2 = CInt(D_10_A * Scale_Factor) + Center_X
			Y3 = CInt(-(D_11_A * Scale_Factor)) + Center_Y
            ' Offsets the point normal to the surface by 100*|gamma|/Vortex_Scale chords. When
            ' |gamma| = Vortex_Scale/100, the offset is Scale_Factor pixels.
            X = CInt((D_10_A + Math.Cos(Air_Foil_Profile_Theta(I1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(I_Gamma(I)) / Vortex_Scale) * Scale_Factor) + Center_X
            Y = CInt(-(D_11_A + Math.Sin(Air_Foil_Profile_Theta(I1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(I_Gamma(I)) / Vortex_Scale) * Scale_Factor) + Center_Y
            RGBColorCode(I_Gamma(I), Gamma_Max, 0, Gamma_Min, Red, Green, Blue)
            Gamma_Color_Code.Color = Color.FromArgb(255, Red, Green, Blue)
            Gamma_Color_Code.Width = Parameter_Screen_Thick_Width
            ' The thick line joins the previous tip to this tip. The thin line runs from the
            ' surface point to the tip.
            drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X1, Y2, X, Y)
            Gamma_Color_Code.Width = Parameter_Screen_Thin_Width
            drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X2, Y3, X, Y)
            X1 = X : Y2 = Y
            ' When the strength changes sign, the outline returns to the surface, so each
            ' same-sign run forms a closed loop.
            If Math.Sign(I_Gamma(I + 1)) <> Math.Sign(I_Gamma(I)) Then
                'D_Square's  vortex loops
                'Now transfer the above vortex loops "LINE" to the bottom surface
                D_10_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A) + (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A)
                D_11_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A) - (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A)
                X = CInt(D_10_A * Scale_Factor) + Center_X
                Y = CInt(-(D_11_A * Scale_Factor)) + Center_Y
                Gamma_Color_Code.Width = Parameter_Screen_Thick_Width
                drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X1, Y2, X, Y)
                X1 = X : Y2 = Y
            End If
            I1 = I1 + 2
            I = I + 1
		Loop
        I = Foil_Data_Count(Airfoil)
        I1 = 2 * Foil_Data_Count(Airfoil) - 1
        D_10_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A) + (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A)
        D_11_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A) - (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A)
        X2 = CInt(D_10_A * Scale_Factor) + Center_X
        Y3 = CInt(-(D_11_A * Scale_Factor)) + Center_Y
        X = CInt((D_10_A + Math.Cos(Air_Foil_Profile_Theta(I1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(I_Gamma(I)) / Vortex_Scale) * Scale_Factor) + Center_X
        Y = CInt(-(D_11_A + Math.Sin(Air_Foil_Profile_Theta(I1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(I_Gamma(I)) / Vortex_Scale) * Scale_Factor) + Center_Y
        RGBColorCode(I_Gamma(I), Gamma_Max, 0, Gamma_Min, Red, Green, Blue)
        Gamma_Color_Code.Color = Color.FromArgb(255, Red, Green, Blue)
        Gamma_Color_Code.Width = Parameter_Screen_Thick_Width
        drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X1, Y2, X, Y)
        Gamma_Color_Code.Width = Parameter_Screen_Thin_Width
        drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X2, Y3, X, Y)
        X1 = X : Y2 = Y
        ' Closes the final loop back onto the last surface point.
        D_10_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A) + (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A)
        D_11_A = (Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)) * Math.Cos(A_O_A) - (Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)) * Math.Sin(A_O_A)
        X = CInt(D_10_A * Scale_Factor) + Center_X
        Y = CInt(-(D_11_A * Scale_Factor)) + Center_Y
        Gamma_Color_Code.Width = Parameter_Screen_Thick_Width
        drawingBuffer.Graphics.DrawLine(Gamma_Color_Code, X1, Y2, X, Y)
        Gamma_Color_Code.Dispose()
        Exit Sub
' A zero Chord gives an infinite coordinate, which CInt rejects, so the error lands here.
Error_Routine:
        Gamma_Color_Code.Dispose()
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Gamma_Draw subroutine." & vbCrLf & "Please report all errors to support@company.example")
    End Sub
#End Region
End Class
