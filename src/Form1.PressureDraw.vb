' Draws the current airfoil's pressure-coefficient distribution onto a drawing buffer as colored
' normals from the surface outward, with an envelope line joining their tips. Form-level state
' sets the geometry: surface points and slope angles, Chord, angle of attack A_O_A, Scale_Factor,
' Center_X/Center_Y, the pressure range and Press_Scale. Interpolate_2 first supplies one pressure
' per surface point. The loop then draws each normal and envelope segment, colored by
' RGBColorCode. A final block closes the envelope at the last point.
Imports System.Math

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region "Subroutines"

    'Name:      Pressure_Draw
    'Inputs:    ByRef drawingBuffer As Object
    'Outputs:   None
    'Calls:     Interpolate_2, RGBColorCode
    'Purpose:   The Pressure_draw subroutine draws the pressure coefficients on the foil surface.
    ' For each surface point a line is drawn from the surface of the foil outward to the
    ' pressure value, and the pressure values are connected by a second line.
    Private Sub Pressure_Draw(ByRef drawingBuffer As Object)

        Dim X_Loop As Integer
        Dim Kolor_Blue As Integer
        Dim Kolor_Red As Integer
        Dim Kolor_Green As Integer
        Dim Last_Point_O As Integer
        Dim Last_Point_N As Integer
        Dim Outer_Point_O As Integer
        Dim Outer_Point_N As Integer
        Dim Inter_Point_O As Integer
        Dim Inter_Point_N As Integer
        Dim X_Storage_2_1 As Double
        Dim Y_Storage_2_1 As Double
        ' Only indices 1 to 2*Foil_Data_Count-1 are filled below, so elements 0 and
        ' 2*Foil_Data_Count stay zero and are never read.
        Dim Pressure(0 To 2 * Foil_Data_Count(Airfoil)) As Double
        ' One pen is reused for every line, with only its color and width changed, and it is
        ' disposed on both the normal and the error exit.
        Dim Ink_Color As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 0, 0, 0))

        'On_Error_Go_To_Label
        On Error GoTo ERROR_LABEL

        For X_Loop = 1 To (2 * Foil_Data_Count(Airfoil)) - 1
            Pressure(X_Loop) = Interpolate_2(X_Loop, Airfoil, "Press_Coef")
        Next
        'Entire Foil but two end points
        X_Loop = 1
        ' Divides by chord to get unit-chord coordinates, then rotates by the angle of attack. For
        ' example, with chord 2, point (1,0), A_O_A 0, Scale_Factor 300 and Center_X 50, this
        ' gives 0.5, so the screen x below is 200.
        X_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil)) * Sin(A_O_A) + (Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil)) * Cos(A_O_A)
        Y_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil)) * Cos(A_O_A) - (Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil)) * Sin(A_O_A)
        Last_Point_O = CInt(X_Storage_2_1 * Scale_Factor) + Center_X
        ' Screen y grows downward, so the rotated y is negated before centering.
        Last_Point_N = CInt(-Y_Storage_2_1 * Scale_Factor) + Center_Y
        RGBColorCode(Pressure(X_Loop), Press_Max, 0, Press_Min, Kolor_Red, Kolor_Green, Kolor_Blue)
        ' Stops one short of the last point because the body reads Pressure(X_Loop + 1), and the
        ' last point is drawn after the loop.
        For X_Loop = 1 To (2 * Foil_Data_Count(Airfoil) - 2)
            X_Storage_2_1 = Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil) * Sin(A_O_A) + Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil) * Cos(A_O_A)
            Y_Storage_2_1 = Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil) * Cos(A_O_A) - Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil) * Sin(A_O_A)
            Inter_Point_O = CInt(X_Storage_2_1 * Scale_Factor) + Center_X
            Inter_Point_N = CInt(-Y_Storage_2_1 * Scale_Factor) + Center_Y
            'Draw a line From the surface outward to the pressure value
            Outer_Point_O = CInt((X_Storage_2_1 + Cos(Air_Foil_Profile_Theta(X_Loop, Airfoil) - A_O_A + (Pi / 2)) _
                * Math.Abs(Pressure(X_Loop)) / Press_Scale) * Scale_Factor) + Center_X
            ' The normal direction is the surface angle minus the angle of attack plus a quarter
            ' turn, with length |Cp|/Press_Scale in chord units. For example, with an angle of 0,
            ' |Cp| 1, Press_Scale 4 and Scale_Factor 300, the tip sits 75 pixels straight up from
            ' the surface.
            Outer_Point_N = CInt((-Y_Storage_2_1 - Sin(Air_Foil_Profile_Theta(X_Loop, Airfoil) - A_O_A + (Pi / 2)) _
                * Math.Abs(Pressure(X_Loop)) / Press_Scale) * Scale_Factor) + Center_Y
            RGBColorCode(Pressure(X_Loop), Press_Max, 0, Press_Min, Kolor_Red, Kolor_Green, Kolor_Blue)
            Ink_Color.Color = System.Drawing.Color.FromArgb(255, Kolor_Red, Kolor_Green, Kolor_Blue)
            Ink_Color.Width = Parameter_Screen_Thick_Width
            ' The thick line extends the envelope from the previous tip, or from the surface after
            ' a sign change, to this tip. The late-bound Graphics call needs the buffer to expose
            ' that property at run time.
            drawingBuffer.Graphics.DrawLine(Ink_Color, Last_Point_O, Last_Point_N, Outer_Point_O, Outer_Point_N)
            Ink_Color.Width = Parameter_Screen_Thin_Width
            ' The thin line is the normal itself, from the surface point to its tip.
            drawingBuffer.Graphics.DrawLine(Ink_Color, Inter_Point_O, Inter_Point_N, Outer_Point_O, Outer_Point_N)
            Last_Point_O = Outer_Point_O
            Last_Point_N = Outer_Point_N
            'Connect Interpolated Points 
            If Math.Sign(Pressure(X_Loop + 1)) = Math.Sign(Pressure(X_Loop)) Then
            Else
                ' The signs differ, for example -0.4 then 0.2, so the envelope returns to the
                ' surface at the next point. A zero pressure also lands here, because Math.Sign(0)
                ' is 0.
                X_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop + 1, Airfoil) / Chord(Airfoil) * Sin(A_O_A) _
                    + Air_Foil_Profile_X(X_Loop + 1, Airfoil) / Chord(Airfoil) * Cos(A_O_A))
                Y_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop + 1, Airfoil) / Chord(Airfoil) * Cos(A_O_A) _
                    - Air_Foil_Profile_X(X_Loop + 1, Airfoil) / Chord(Airfoil) * Sin(A_O_A))
                Outer_Point_O = CInt(X_Storage_2_1 * Scale_Factor) + Center_X
                Outer_Point_N = CInt(-Y_Storage_2_1 * Scale_Factor) + Center_Y
                Ink_Color.Width = Parameter_Screen_Thick_Width
                drawingBuffer.Graphics.DrawLine(Ink_Color, Last_Point_O, Last_Point_N, Outer_Point_O, Outer_Point_N)
                ' The next envelope segment then starts on the surface.
                Last_Point_O = Outer_Point_O
                Last_Point_N = Outer_Point_N
                RGBColorCode(Pressure(X_Loop + 1), Press_Max, 0, Press_Min, Kolor_Red, Kolor_Green, Kolor_Blue)
            End If
        Next
        'Last Interpolated point draw a line from the surface outward to the pressure value
        X_Loop = (2 * Foil_Data_Count(Airfoil)) - 1
        ' The last point repeats the loop body, since the loop never reached it.
        X_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil) * Sin(A_O_A) _
            + Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil) * Cos(A_O_A))
        Y_Storage_2_1 = (Air_Foil_Profile_Y(X_Loop, Airfoil) / Chord(Airfoil) * Cos(A_O_A) _
            - Air_Foil_Profile_X(X_Loop, Airfoil) / Chord(Airfoil) * Sin(A_O_A))
        Inter_Point_O = CInt(X_Storage_2_1 * Scale_Factor) + Center_X
        Inter_Point_N = CInt(-Y_Storage_2_1 * Scale_Factor) + Center_Y
        Outer_Point_O = CInt((X_Storage_2_1 + Cos(Air_Foil_Profile_Theta(X_Loop, Airfoil) - A_O_A + (Pi / 2)) _
            * Math.Abs(Pressure(X_Loop)) / Press_Scale) * Scale_Factor) + Center_X
        Outer_Point_N = CInt((-Y_Storage_2_1 - Sin(Air_Foil_Profile_Theta(X_Loop, Airfoil) - A_O_A + (Pi / 2)) _
            * Math.Abs(Pressure(X_Loop)) / Press_Scale) * Scale_Factor) + Center_Y
        RGBColorCode(Pressure(X_Loop), Press_Max, 0, Press_Min, Kolor_Red, Kolor_Green, Kolor_Blue)
        Ink_Color.Color = System.Drawing.Color.FromArgb(255, Kolor_Red, Kolor_Green, Kolor_Blue)
        Ink_Color.Width = Parameter_Screen_Thick_Width
        drawingBuffer.Graphics.DrawLine(Ink_Color, Last_Point_O, Last_Point_N, Outer_Point_O, Outer_Point_N)
        Ink_Color.Width = Parameter_Screen_Thin_Width
        drawingBuffer.Graphics.DrawLine(Ink_Color, Inter_Point_O, Inter_Point_N, Outer_Point_O, Outer_Point_N)
        Last_Point_O = Outer_Point_O
        Last_Point_N = Outer_Point_N
        ' Closes the envelope by drawing from the last tip back down to its own surface point.
        Outer_Point_O = CInt(X_Storage_2_1 * Scale_Factor) + Center_X
        Outer_Point_N = CInt(-Y_Storage_2_1 * Scale_Factor) + Center_Y
        RGBColorCode(Pressure(X_Loop), Press_Max, 0, Press_Min, Kolor_Red, Kolor_Green, Kolor_Blue)
        Ink_Color.Color = System.Drawing.Color.FromArgb(255, Kolor_Red, Kolor_Green, Kolor_Blue)
        Ink_Color.Width = Parameter_Screen_Thick_Width
        drawingBuffer.Graphics.DrawLine(Ink_Color, Last_Point_O, Last_Point_N, Outer_Point_O, Outer_Point_N)
        ' Dispose runs before Exit Sub, which keeps the handler below from running on success.
        Ink_Color.Dispose()
        Exit Sub
' Any run-time error in the sub, including one from the late-bound Graphics call, jumps here. The
' user sees the error number, and the pen is released.
ERROR_LABEL:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the " & _
        "Pressure_Draw subroutine." & vbCrLf & _
        "Please report all errors to support@company.example")
        Ink_Color.Dispose()
    End Sub

#End Region

End Class
