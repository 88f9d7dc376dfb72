' Renders an airfoil outline and its boundary layer, and prepares display ranges and colours.
' Airfoil_Draw and Boundary_Draw share one transform: each coordinate is divided by the chord,
' rotated by an angle, multiplied by Scale_Factor and shifted to Center_X/Center_Y with Y flipped
' for the screen, then points are joined as a polyline on the caller's buffer. CoordinateDraw
' marks one node directly on Big_Picture, and for the smoothing end nodes also plots its velocity
' ratio, whose vertical scale depends on the Velocity_Scale that Max_Display sets. Max_Display
' also records pressure and vortex extremes across all angles, and RGBColorCode maps a value
' against Min, Median and Max to a red, green and blue shade.
Imports VB = Microsoft.VisualBasic
Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Angle is in radians, as Math.Sin and Math.Cos expect, and drawingBuffer is late bound, so it
    ''' must expose a Graphics property.
    ''' </summary>
    Sub Airfoil_Draw(ByRef Angle As Double, ByRef drawingBuffer As Object)
        'Draws the Airfoil
        Dim Pen1 As New Pen(Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)
        Dim brush1 As New System.Drawing.SolidBrush(Color.FromArgb(255, 128, 128, 128))

        On Error GoTo Error_Handler

        Dim I As Integer
        Dim x_rotated, y_rotated As Double
        Dim CX_rotated, CY_rotated, CX2_rotated, CY2_rotated As Integer

        I = 1

        ' Rotates the chord-normalised point: with Angle 0, the point (chord, 0) gives x_rotated 1
        ' and y_rotated 0, so it lands Scale_Factor pixels right of Center_X.
        x_rotated = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil) * Math.Sin(Angle) + Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) * Math.Cos(Angle)
        y_rotated = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil) * Math.Cos(Angle) - Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) * Math.Sin(Angle)

        ' Assigning a Double to these Integer variables rounds to the nearest pixel, and Y is
        ' negated because screen Y grows downward.
        CX_rotated = x_rotated * Scale_Factor + Center_X
        CY_rotated = -y_rotated * Scale_Factor + Center_Y


        If mnuShowAirfoilPoints.Checked = True Then
            drawingBuffer.Graphics.FillEllipse(brush1, New Rectangle(CInt(CX_rotated - Circle_Screen_Small / 2), CInt(CY_rotated - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
        End If

        For I = 2 To Foil_Data_Count(Airfoil)

            x_rotated = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil) * Math.Sin(Angle) + Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) * Math.Cos(Angle)
            y_rotated = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil) * Math.Cos(Angle) - Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) * Math.Sin(Angle)

            CX2_rotated = x_rotated * Scale_Factor + Center_X
            CY2_rotated = -y_rotated * Scale_Factor + Center_Y

            If mnuShowAirfoilPoints.Checked = True Then
                drawingBuffer.Graphics.FillEllipse(brush1, New Rectangle(CInt(CX2_rotated - Circle_Screen_Small / 2), CInt(CY2_rotated - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
            End If

            drawingBuffer.Graphics.DrawLine(Pen1, CX_rotated, CY_rotated, CX2_rotated, CY2_rotated)

            CX_rotated = CX2_rotated
            CY_rotated = CY2_rotated

        Next

        Pen1.Dispose()
        brush1.Dispose()

        Exit Sub

' The drawing objects are disposed here too, because an error skips the Dispose calls on the
' normal path.
Error_Handler:
        Pen1.Dispose()
        brush1.Dispose()

        MsgBox("Error number " & Str(Err.Number) & " has occured in the Airfoil_Draw subroutine." & vbNewLine & "Please report all errors to bugs@wingtools.example")

    End Sub

    Private Sub CoordinateDraw(ByRef I As Integer)

        'This subroutine draws the airfoil node points
        Dim Y As Integer
        Dim velocity_ratio As Double

        Dim brush1 As New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 0, 255))
        ' This draws straight onto the Big_Picture control rather than into the caller's buffer.
        Dim Airfoil_Object As Graphics = Me.Big_Picture.CreateGraphics

        On Error GoTo Error_Handler

        Dim X As Integer

        X = CInt(Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X)
        Y = CInt(-Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_Y)
        Airfoil_Object.FillEllipse(brush1, New Rectangle(CInt(CType(X, Single) - Circle_Screen_Large / 2), CInt(CType(Y, Single) - Circle_Screen_Large / 2), CInt(Circle_Screen_Large), CInt(Circle_Screen_Large)))


        ' Only the two smoothing end nodes also get a marker on the velocity plot.
        If I = Me.SmoothFirst Or I = Me.SmoothLast Then
            Dim Zero As Integer = CInt(Big_Picture.Height / 2)
            ' With Velocity_Scale at 1000, as Max_Display sets it, Scale is a quarter of the
            ' height. For a height of 400, Zero is 200 and Scale is 100, so a ratio of 1.5 plots
            ' at Y 150 and a ratio of 1 plots on the midline.
            Dim Scale As Integer = CInt(Big_Picture.Height * Velocity_Scale / 4000)
            velocity_ratio = Me.Interpolate_2((2 * I - 1), Airfoil, "Velocity") / Free_Stream(0, Airfoil)
            If velocity_ratio < 0 Then velocity_ratio = -velocity_ratio
            X = CInt(Air_Foil_Profile_X(2 * I - 1, Airfoil) / Chord(Airfoil) * Scale_Factor + Center_X)
            Y = CInt(-(velocity_ratio - 1) * Scale + Zero)
            ' Clamps the marker centre inside the picture, so extreme ratios still show at the
            ' edge.
            If Y >= Big_Picture.Height - 1 Then Y = Big_Picture.Height - 1
            If Y <= 0 Then Y = 1
            Airfoil_Object.FillEllipse(brush1, New Rectangle(CInt(CType(X, Single) - Circle_Screen_Large / 2), CInt(CType(Y, Single) - Circle_Screen_Large / 2), CInt(Circle_Screen_Large), CInt(Circle_Screen_Large)))
        End If

        brush1.Dispose()
        Airfoil_Object.Dispose()
        Exit Sub

' Errors here produce no message, and only the drawing objects are released.
Error_Handler:
        brush1.Dispose()
        Airfoil_Object.Dispose()

    End Sub


    Private Sub Max_Display()

        'Locates the Maximum and Minimum values from a range of data
        Dim I, J As Integer


        On Error GoTo Error_Handler

        ' The sentinels start inverted so that the first value replaces them. If there are no data
        ' points, the loops never run and the bounds stay at -9999 and 9999.
        Press_Max = -9999
        Press_Min = 9999

        ' Pressure coefficients are held per profile index, 2N-1 of them for N data points, while
        ' Gamma below is held per data point.
        For I = 1 To 2 * Foil_Data_Count(Airfoil) - 1

            For J = 0 To Num_Alpha
                If Press_Max < Press_Coef(I, J, Airfoil) Then Press_Max = Press_Coef(I, J, Airfoil)
                If Press_Min > Press_Coef(I, J, Airfoil) Then Press_Min = Press_Coef(I, J, Airfoil)

            Next

        Next

        Gamma_Max = -9999
        Gamma_Min = 9999

        For I = 1 To Foil_Data_Count(Airfoil)

            For J = 0 To Num_Alpha
                If Gamma_Max < Gamma(I, J, Airfoil) Then Gamma_Max = Gamma(I, J, Airfoil)
                If Gamma_Min > Gamma(I, J, Airfoil) Then Gamma_Min = Gamma(I, J, Airfoil)

            Next

        Next

        ' These scales are reset to fixed defaults on every call, whatever extremes were found
        ' above.
        Press_Scale = 10
        Vortex_Scale = 1000
        Velocity_Scale = 1000
        Boundary_Scale = 1
        Press_Scale2 = 650

        Exit Sub

Error_Handler:

        MsgBox("Error number " & Str(Err.Number) & " has occured in the Max_Display subroutine." & vbNewLine & "Please report all errors to bugs@wingtools.example")

    End Sub

    Private Sub RGBColorCode(ByRef Value As Double, ByRef Max As Double, ByRef Median As Double, ByRef Min As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
        Dim RedIntensity As Double
        Dim GreenIntensity As Double
        Dim BlueIntensity As Double


        On Error GoTo Error_Handler


        ' A value equal to Median leaves pure green.
        Green = 255
        Red = 0
        Blue = 0

        RedIntensity = Math.Abs(Max)
        GreenIntensity = Math.Abs(Min)
        BlueIntensity = Math.Abs(Value)

        ' Above the median, red is full and green fades with the value's magnitude relative to
        ' Max. For Max 2 and Value 1, Green is 255*(2-1)/2 = 127.5, which rounds to 128, and
        ' values beyond Max clamp green to 0.
        If Value > Median Then
            Red = 255
            Green = CInt(255 * (RedIntensity - BlueIntensity) / RedIntensity)

            If Green < 0 Then Green = 0
        End If

        ' Below the median, blue is full and green falls toward 0 as the value's magnitude
        ' approaches that of Min.
        If Value < Median Then
            Blue = 255
            Green = CInt(255 * (GreenIntensity - BlueIntensity) / GreenIntensity)
            If Green < 0 Then Green = 0
        End If

        Exit Sub

Error_Handler:

        MsgBox("Error number " & Str(Err.Number) & " has occured in the RGBColorCode subroutine." & vbNewLine & "Please report all errors to bugs@wingtools.example")


    End Sub


    Private Sub Boundary_Draw(ByRef drawingBuffer As Object)
        Dim I As Integer
        Dim BULowerTransition As Double
        Dim BLLowerSeparation As Double
        Dim BLUpperTransition As Double
        Dim BLUpperSeparation As Double
        Dim Rx_rotated, Ry_rotated As Double
        Dim RCX_rotated, RCY_rotated, RCX2_rotated, RCY2_rotated As Integer
        ' These arrays are indexed from 1 to 2N-1 to match the profile arrays, and element 0 is
        ' unused.
        Dim RotatedX(2 * Foil_Data_Count(Airfoil) - 1), RotatedY(2 * Foil_Data_Count(Airfoil) - 1) As Double


        Dim Pen3 As New Pen(Color.FromArgb(255, 0, 0, 0))

        Pen3.Width = Parameter_Screen_Thin_Width

        On Error GoTo Error_Handler

        ' The thickness is stored in the shared BL_Thickness array, which must therefore hold at
        ' least 2N-1 entries.
        For I = 1 To 2 * Foil_Data_Count(Airfoil) - 1
            BL_Thickness(I) = Interpolate_2(I, Airfoil, "Boundary_Thickness")
        Next

        For I = 1 To 2 * Foil_Data_Count(Airfoil) - 1
            ' Offsets each profile point along its normal, Theta plus a right angle, by the
            ' thickness times Boundary_Scale, which gives the outer edge of the layer.
            RotatedX(I) = Air_Foil_Profile_X(I, Airfoil) + Math.Cos(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale
            RotatedY(I) = Air_Foil_Profile_Y(I, Airfoil) + Math.Sin(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale
        Next

        ' Each length is read with the key shown, and the tests below use the variables exactly as
        ' assigned here.
        BULowerTransition = Interpolate_1(Airfoil, "Upper_Transition_Length")
        BLLowerSeparation = Interpolate_1(Airfoil, "Lower_Transition_Length")
        BLUpperTransition = Interpolate_1(Airfoil, "Upper_Separation_Length")
        BLUpperSeparation = Interpolate_1(Airfoil, "Lower_Separation_Length")

        ' This is the same rotation as in Airfoil_Draw but by A_O_A, and here Ry_rotated carries
        ' the horizontal result while Rx_rotated carries the vertical one.
        Ry_rotated = RotatedY(1) / Chord(Airfoil) * Math.Sin(A_O_A) + RotatedX(1) / Chord(Airfoil) * Math.Cos(A_O_A)
        Rx_rotated = RotatedY(1) / Chord(Airfoil) * Math.Cos(A_O_A) - RotatedX(1) / Chord(Airfoil) * Math.Sin(A_O_A)

        RCX_rotated = CInt(Ry_rotated * Scale_Factor) + Center_X
        RCY_rotated = CInt(-Rx_rotated * Scale_Factor) + Center_Y

        Pen3.Color = Color.Red

        For I = 2 To 2 * Foil_Data_Count(Airfoil) - 1

            ' The pen colour carries over between segments: it turns blue past BLUpperSeparation
            ' and back to red past BLUpperTransition, and red wins when both tests hold.
            If Airfoil_Surface(I, Airfoil) > BLUpperSeparation Then Pen3.Color = Color.Blue
            If BLUpperTransition < Airfoil_Surface(I, Airfoil) Then Pen3.Color = Color.Red

            Ry_rotated = RotatedY(I) / Chord(Airfoil) * Math.Sin(A_O_A) + RotatedX(I) / Chord(Airfoil) * Math.Cos(A_O_A)

            Rx_rotated = RotatedY(I) / Chord(Airfoil) * Math.Cos(A_O_A) - RotatedX(I) / Chord(Airfoil) * Math.Sin(A_O_A)

            RCX2_rotated = CInt(Ry_rotated * Scale_Factor) + Center_X
            RCY2_rotated = CInt(-Rx_rotated * Scale_Factor) + Center_Y

            ' A segment is drawn only where the surface position is beyond BULowerTransition or
            ' below BLLowerSeparation. Skipped points still advance the start point, so they leave
            ' gaps in the line.
            If Airfoil_Surface(I, Airfoil) > BULowerTransition Or Airfoil_Surface(I, Airfoil) < BLLowerSeparation Then
                drawingBuffer.Graphics.DrawLine(Pen3, RCX_rotated, RCY_rotated, RCX2_rotated, RCY2_rotated)
            End If

            RCX_rotated = RCX2_rotated
            RCY_rotated = RCY2_rotated
        Next

        Pen3.Dispose()
        Exit Sub

' Pen3 is released on the error path as well, before the message is shown.
Error_Handler:
        Pen3.Dispose()

        MsgBox("Error number " & Str(Err.Number) & " has occured in the Boundary_Draw subroutine." & vbNewLine & "Please report all errors to bugs@wingtools.example")

    End Sub

End Class
