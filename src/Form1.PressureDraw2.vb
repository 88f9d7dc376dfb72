Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Pressure_Draw2(ByRef drawingBuffer As Object)

        ' Index 0 is left unfilled, and points 1 to 2 * count - 1 are used.
        Dim Press_Coef(2 * Foil_Data_Count(Airfoil)) As Double
        Dim Velocity(2 * Foil_Data_Count(Airfoil)) As Double
        Dim C As New Pen(Color.FromArgb(255, 0, 0, 0))
        Dim P As New Pen(Color.FromArgb(255, 255, 0, 0))
        Dim V As New Pen(Color.FromArgb(255, 0, 0, 255))
        Dim GraphBrush As New SolidBrush(Color.DarkGray)
        Dim Red As New SolidBrush(Color.Red)
        Dim Blue As New SolidBrush(Color.Blue)
        Dim Black As New SolidBrush(Color.Black)
        Dim F As New Font("Arial", Screen_Font_Size)
        Dim S As New StringFormat
        Dim R As Rectangle
        Dim AF_R As Double
        Dim Ypix As Integer
        Dim Y0 As Integer
        Dim Y1 As Integer
        Dim XX As Integer, Yx As Integer
        Dim I As Integer, Jfoil As Integer, K As Integer
        Dim PressInc As Integer
        Dim Xc As Double, Yc As Double
        Dim Press_Point As Double
        Dim Xpix As Integer
        Dim X0 As Integer
        Dim Ypx As Integer

        S.Alignment = StringAlignment.Far
        C.Width = Parameter_Screen_Thin_Width
        P.Width = Parameter_Screen_Thin_Width
        V.Width = Parameter_Screen_Thin_Width    'set pen width

        ' Any runtime error jumps to L0, which shows the error number and leaves the sub with the
        ' drawing unfinished.
        On Error GoTo L0

        For K = 1 To 2 * Foil_Data_Count(Airfoil) - 1
            Press_Coef(K) = Interpolate_2(K, Airfoil, "Press_Coef")         'find  value
            Velocity(K) = Interpolate_2(K, Airfoil, "Velocity")
        Next K
        ' The scan stops at the last point, counting back, whose velocity is not positive. Index 0
        ' is never filled and stays 0, so the scan always stops there at the latest.
        I = 2 * Foil_Data_Count(Airfoil) - 1
        While Velocity(I) > 0
            I = I - 1
        End While
        I = I + 1                             'increment top airfoil search
        If Velocity(I) - Velocity(I - 1) = 0 Then
            Xc = Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil)            'if found the measurment seearch pt 
            Yc = Air_Foil_Profile_Y(I, Airfoil) / Chord(Airfoil)
        Else 'nearest top airfoil point       'if found it is not on the profile
            ' This finds the zero-velocity point by linear interpolation. For example,
            ' Velocity(I-1) = -0.2 and Velocity(I) = 0.6 give 0.2 / 0.8 = 0.25, a quarter of the
            ' way from point I-1 to point I.
            Xc = (Air_Foil_Profile_X(I - 1, Airfoil) + (Air_Foil_Profile_X(I, Airfoil) - Air_Foil_Profile_X(I - 1, Airfoil)) * -Velocity(I - 1) / (Velocity(I) - Velocity(I - 1))) / Chord(Airfoil)  'nearest top airfoil point 
            Yc = (Air_Foil_Profile_Y(I - 1, Airfoil) + (Air_Foil_Profile_Y(I, Airfoil) - Air_Foil_Profile_Y(I - 1, Airfoil)) * -Velocity(I - 1) / (Velocity(I) - Velocity(I - 1))) / Chord(Airfoil)
        End If

        Xpix = CInt(Xc * Scale_Factor) + Center_X                'x pixel location of the pressure distribution
        Ypx = CInt(-Yc * Scale_Factor) + Center_Y             'y pixel location of airfoil

        ' Points below Jfoil are drawn in red as the lower surface, and points from Jfoil on are
        ' drawn in blue as the upper surface.
        Jfoil = I                                        'airfoil surface point counter
        ' Screen y grows downward, so positive Cp plots below this line and negative Cp above it.
        Y0 = Big_Picture.Height * 0.825                 'zero press line
        ' This is the number of pixels per unit of Cp, converted to Integer. A 400-pixel picture
        ' with Press_Scale2 = 1000 gives 100.
        PressInc = Big_Picture.Height * Press_Scale2 / 4000  'press coef draw increment

        ' The reference lines run from -0.5 to 0.5 chord about Center_X.
        X0 = CInt(-0.5 * Scale_Factor) + Center_X           'x values for black lines
        XX = CInt(0.5 * Scale_Factor) + Center_X
        Ypix = Y0
        drawingBuffer.Graphics.DrawLine(C, X0, Ypix, XX, Ypix)

        Ypix = CInt(-1.5 * PressInc) + Y0                    'y value for line Cp=-1.5
        drawingBuffer.Graphics.DrawLine(C, X0, Ypix, XX, Ypix)
        ' The label sits in a strip one font height tall just above the line. With Far alignment
        ' it is set flush right over the line's span.
        R = New Rectangle(X0, Ypix - F.GetHeight, XX - X0, F.GetHeight)   'rectangle for writng text
        drawingBuffer.Graphics.DrawString("Cp = -1.5", F, Black, R, S)

        Ypix = Int(PressInc) + Y0                    'y value for line Cp=1.0
        drawingBuffer.Graphics.DrawLine(C, X0, Ypix, XX, Ypix)
        R.Y = Ypix - F.GetHeight                                         'rectangle for writng text
        drawingBuffer.Graphics.DrawString("Cp = 1.0", F, Black, R, S)

        I = 1               'initial i point
        AF_R = Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil)
        Press_Point = Press_Coef(I)
        X0 = AF_R * Scale_Factor + Center_X        'lower surfcare points
        Y1 = Press_Point * PressInc + Y0           'lower surface point
        I = I + 1
        Do While I < Jfoil                                    ' lower surface loop
            AF_R = Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil)
            Press_Point = Press_Coef(I)
            XX = AF_R * Scale_Factor + Center_X        'raw x screen pixel
            Yx = Press_Point * PressInc + Y0            'raw y screen pixel

            drawingBuffer.Graphics.DrawLine(P, X0, Y1, XX, Yx)     'draw press distribution
            X0 = XX
            Y1 = Yx
            I = I + 1
        Loop

        '*******************  Draw Pressure Coefficent ************for leading Edge 


        XX = Xpix                                   'leading edge pixel location
        ' The lower curve ends at the leading-edge pixel at Cp = 1.0, and the upper curve starts
        ' from that same point.
        Yx = 1.0 * PressInc + Y0
        drawingBuffer.Graphics.DrawLine(P, X0, Y1, XX, Yx)    'line to close gap at L.E. of single surface foil

        X0 = XX
        Y1 = Yx
        '*******************  Draw Pressure Distribution on top surface ************''

        Do While I < 2 * Foil_Data_Count(Airfoil)
            AF_R = Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil)          'x prcent cord
            Press_Point = Press_Coef(I)            'press coefficent
            XX = AF_R * Scale_Factor + Center_X        'raw x screen pixel
            Yx = Press_Point * PressInc + Y0            'raw y screen pixel
            drawingBuffer.Graphics.DrawLine(V, X0, Y1, XX, Yx)
            X0 = XX
            Y1 = Yx
            I = I + 1
        Loop
        If mnuViscous.Checked = True Then
            'draw boundry layer transition points and separation points
            Dim Dy As Double, S_Up As Double                                                         'get Xtr arrays from viscous flow calcs
            Dim S_Low As Double

            S_Up = Interpolate_1(Airfoil, "Upper_Transition_Length")
            S_Low = Interpolate_1(Airfoil, "Lower_Transition_Length")

            Dim SepUp As Double
            Dim SepLow As Double

            SepUp = Interpolate_1(Airfoil, "Upper_Separation_Length")
            SepLow = Interpolate_1(Airfoil, "Lower_Separation_Length")

            ' Lower-surface markers are drawn only for positive lengths. Upper-surface markers are
            ' drawn only for lengths below the surface length at the last point.
            If SepLow > 0 Then
                TransitionGraphics(Airfoil, SepLow, AF_R, Press_Point, Dy, Velocity)
                ' The marker uses AF_R and Press_Point as left after TransitionGraphics. They are
                ' scaled by Chord about Center_X and Center_Y, so it lands on the section, not on
                ' the Cp graph.
                X0 = CInt(AF_R / Chord(Airfoil) * Scale_Factor) + Center_X      'raw x screen pixel
                Y1 = CInt(-(Press_Point / Chord(Airfoil)) * Scale_Factor) + Center_Y          'raw y screen pixel
                drawingBuffer.Graphics.FillEllipse(Red, New Rectangle(X0 - Circle_Screen_Large / 2, Y1 - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))
            End If

            If S_Low > 0 Then
                TransitionGraphics(Airfoil, S_Low, AF_R, Press_Point, Dy, Velocity)
                X0 = CInt(AF_R / Chord(Airfoil) * Scale_Factor) + Center_X       'raw x screen pixel
                Y1 = CInt(-(Press_Point / Chord(Airfoil)) * Scale_Factor) + Center_Y          'raw y screen pixel
                drawingBuffer.Graphics.FillEllipse(Red, New Rectangle(X0 - Circle_Screen_Medium / 2, Y1 - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))
            End If

            If S_Up < Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then
                TransitionGraphics(Airfoil, S_Up, AF_R, Press_Point, Dy, Velocity)
                X0 = CInt(AF_R / Chord(Airfoil) * Scale_Factor) + Center_X      'raw x screen pixel
                Y1 = CInt(-(Press_Point / Chord(Airfoil)) * Scale_Factor) + Center_Y       'raw y screen pixel
                drawingBuffer.Graphics.FillEllipse(Blue, New Rectangle(X0 - Circle_Screen_Medium / 2, Y1 - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))
            End If

            If SepUp < Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then
                TransitionGraphics(Airfoil, SepUp, AF_R, Press_Point, Dy, Velocity)
                X0 = CInt(AF_R / Chord(Airfoil) * Scale_Factor) + Center_X       'raw x screen pixel
                Y1 = CInt(-(Press_Point / Chord(Airfoil)) * Scale_Factor) + Center_Y       'raw y screen pixel
                drawingBuffer.Graphics.FillEllipse(Blue, New Rectangle(X0 - Circle_Screen_Large / 2, Y1 - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))
            End If
        End If

        ' ***********************  Close and destroy all Pens and Brushes *****************''
Release_Drawing_Objects:
        C.Dispose()
        P.Dispose()
        V.Dispose()
        GraphBrush.Dispose()
        Red.Dispose()
        Blue.Dispose()
        Black.Dispose()
        F.Dispose()
        S.Dispose()
        Exit Sub
L0:     MsgBox("Error number " & Str(Err.Number) & " has occured in the pressure_Draw2 subroutine." & vbNewLine &
        "Please report all errors to support@wingtools.example")
        Resume Release_Drawing_Objects

    End Sub
End Class
