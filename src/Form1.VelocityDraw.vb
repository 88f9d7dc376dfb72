' Draws a chart of local surface speed over free-stream speed (v/V) against chord position on top
' of the airfoil picture. Velocity_Draw interpolates a velocity for each profile point and finds
' where the velocity last changes sign. It interpolates that zero crossing as a control point,
' then draws the curve in red up to it and in blue after it. Unless smoothing is selected, it also
' draws v/V tic marks, a control point marker and, in viscous mode, paired markers for positions
' returned by TransitionGraphics. Drawing objects are created per call and disposed on both the
' normal and error paths.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region "Velocity Distribution Drawing"

    ''' <summary>
    ''' Reads form-level state (Airfoil, Foil_Data_Count, profile arrays, Scale_Factor, Center_X,
    ''' Center_Y, Big_Picture) and draws through drawingBuffer.Graphics, which is resolved at run
    ''' time because the parameter is typed Object.
    ''' </summary>
    Private Sub Velocity_Draw(ByRef drawingBuffer As Object)

        'subroutine to draw the velocity distribution on the displayed airfoil
        Dim Ref_Surface_Vel(2 * Foil_Data_Count(Airfoil)) As Double
        'temp array to store the reference surface velocities
        Dim n As Double, Perturbation_B_Vel As Double, Black_Pen As Pen, Red_Pen As Pen, Blue_Pen As Pen, _
            Green_Solid_Small_Circle As SolidBrush, Red_Solid_Large_Circle As SolidBrush, _
            Blue_Solid_Large_Circle As SolidBrush, Black_Solid_Brush As SolidBrush, _
            Font As Font, StringFormat As StringFormat, Transition_Ref_Length As Double, _
            Lower_Transition_Length As Double, Lower_Separation_Length As Double

        'general loop variable
        Dim Loop_Count As Integer

        'general graphic location variables for reference surface velocity
        Dim B_Vel_Screen_X As Integer, B_Vel_Screen_Y As Integer, _
            Last_B_Vel_Screen_X As Integer, Last_B_Vel_Screen_Y As Integer, _
            Contrl_Pt_B_Vel_Screen_X As Integer, Contrl_Pt_B_Vel_Screen_Y As Integer

        'general graphic location variables
        Dim Contrl_Pt_X As Double, Contrl_Pt_B_Vel As Double, Test_Count_Start As Integer, Test_Count_Stop As Integer, _
            Test_Count_B_Vel As Integer, Top_Tic_Screen_Y As Integer, Rect_Tic As Rectangle

        'spacing of the velocity chart tics
        Dim Tic_Width As Integer

        Black_Pen = New Pen(Color.FromArgb(255, 0, 0, 0))
        Red_Pen = New Pen(Color.FromArgb(255, 255, 0, 0))
        Blue_Pen = New Pen(Color.FromArgb(255, 0, 0, 255))

        Green_Solid_Small_Circle = New SolidBrush(Color.DarkGreen)
        Red_Solid_Large_Circle = New SolidBrush(Color.Red)
        Blue_Solid_Large_Circle = New SolidBrush(Color.Blue)
        Black_Solid_Brush = New SolidBrush(Color.Black)

        Font = New Font("Arial", Screen_Font_Size)
        'font for velocity distribution numbers at tic marks
        StringFormat = New StringFormat

        StringFormat.Alignment = StringAlignment.Far

        Black_Pen.Width = Parameter_Screen_Thin_Width
        Red_Pen.Width = Parameter_Screen_Thin_Width
        Blue_Pen.Width = Parameter_Screen_Thin_Width

        ' The handler is armed only after all pens, brushes and the font exist, so the disposal
        ' block can release them on any path.
        On Error GoTo Display_Errors

        For Loop_Count = 1 To 2 * Foil_Data_Count(Airfoil) - 1

            Ref_Surface_Vel(Loop_Count) = Interpolate_2(Loop_Count, Airfoil, "Velocity")
            'interpolates the reference surface velocity
        Next Loop_Count

        ' Speed divides every surface velocity below to give v/V, for both the curve and the
        ' viscous marker heights.
        Speed = Interpolate_1(Airfoil, "Free_Stream")

        'determines the screen coordinates of the control point
        Test_Count_Stop = 2 * Foil_Data_Count(Airfoil) - 1
        ' Walks back from the last point while velocity is positive; after the increment,
        ' Test_Count_Stop is the first point of the trailing positive run, and the point before it
        ' is zero or negative.
        Do While Ref_Surface_Vel(Test_Count_Stop) > 0
            Test_Count_Stop = Test_Count_Stop - 1
        Loop
        Test_Count_Stop = Test_Count_Stop + 1
        ' Equal velocities would make the interpolation fraction divide by zero, so the later
        ' point is used as it is.
        If Ref_Surface_Vel(Test_Count_Stop) - Ref_Surface_Vel(Test_Count_Stop - 1) = 0 Then
            Contrl_Pt_X = Air_Foil_Profile_X(Test_Count_Stop, Airfoil) / Chord(Airfoil)
            Contrl_Pt_B_Vel = Air_Foil_Profile_Y(Test_Count_Stop, Airfoil) / Chord(Airfoil)
        Else
            ' Linear interpolation to zero velocity: with -2 and 3 at the two points the fraction
            ' is 2/5 = 0.4, so the point lies 40% of the way from the earlier to the later profile
            ' point in both x and y, divided by chord.
            Contrl_Pt_X = (Air_Foil_Profile_X(Test_Count_Stop - 1, Airfoil) + (Air_Foil_Profile_X(Test_Count_Stop, Airfoil) - _
                Air_Foil_Profile_X(Test_Count_Stop - 1, Airfoil)) * (-Ref_Surface_Vel(Test_Count_Stop - 1)) / _
                (Ref_Surface_Vel(Test_Count_Stop) - Ref_Surface_Vel(Test_Count_Stop - 1))) / Chord(Airfoil)

            Contrl_Pt_B_Vel = (Air_Foil_Profile_Y(Test_Count_Stop - 1, Airfoil) + (Air_Foil_Profile_Y(Test_Count_Stop, Airfoil) - _
                Air_Foil_Profile_Y(Test_Count_Stop - 1, Airfoil)) * (-Ref_Surface_Vel(Test_Count_Stop - 1)) / _
                (Ref_Surface_Vel(Test_Count_Stop) - Ref_Surface_Vel(Test_Count_Stop - 1))) / Chord(Airfoil)
        End If
        Contrl_Pt_B_Vel_Screen_X = CInt(Contrl_Pt_X * Scale_Factor) + Center_X
        ' Y is negated because screen Y grows downward while profile Y grows upward.
        Contrl_Pt_B_Vel_Screen_Y = CInt(-Contrl_Pt_B_Vel * Scale_Factor) + Center_Y

        Test_Count_B_Vel = Test_Count_Stop
        ' Half the picture height is the chart baseline where v/V = 1.
        Test_Count_Start = Big_Picture.Height / 2

        ' Tic_Width is pixels per unit of v/V; a height of 600 with Velocity_Scale 1000 gives 150,
        ' so v/V 1.5 plots 75 pixels above the baseline and v/V 0 plots 150 below.
        Tic_Width = Big_Picture.Height * Velocity_Scale / 4000

        If mnuSmoothSelected = False Then

            'draws the tic marks on the chart
            Last_B_Vel_Screen_X = CInt(-0.5 * Scale_Factor) + Center_X
            ' Tic lines span chord-normalised x from -0.5 to 0.5 around Center_X.
            B_Vel_Screen_X = CInt(0.5 * Scale_Factor) + Center_X
            Top_Tic_Screen_Y = Test_Count_Start
            drawingBuffer.Graphics.DrawLine(Black_Pen, Last_B_Vel_Screen_X, Top_Tic_Screen_Y, B_Vel_Screen_X, Top_Tic_Screen_Y)

            ' The label box covers the tic line's width and sits one font height above it; with
            ' StringAlignment.Far the text ends at the tic's right end.
            Rect_Tic = New Rectangle(Last_B_Vel_Screen_X, (Top_Tic_Screen_Y - Font.GetHeight), B_Vel_Screen_X - Last_B_Vel_Screen_X, Font.GetHeight)
            'rectangle used for right justifying the tic labels
            drawingBuffer.Graphics.DrawString("v/V = 1.0", Font, Black_Solid_Brush, Rect_Tic, StringFormat)

            ' Larger v/V is higher on screen, so the 1.5 tic is half a Tic_Width above the
            ' baseline and the 0.5 tic half below.
            Top_Tic_Screen_Y = CInt(-0.5 * Tic_Width) + Test_Count_Start
            drawingBuffer.Graphics.DrawLine(Black_Pen, Last_B_Vel_Screen_X, Top_Tic_Screen_Y, B_Vel_Screen_X, Top_Tic_Screen_Y)

            Rect_Tic.Y = Top_Tic_Screen_Y - Font.GetHeight
            drawingBuffer.Graphics.DrawString("v/V = 1.5", Font, Black_Solid_Brush, Rect_Tic, StringFormat)

            Top_Tic_Screen_Y = CInt(0.5 * Tic_Width) + Test_Count_Start
            drawingBuffer.Graphics.DrawLine(Black_Pen, Last_B_Vel_Screen_X, Top_Tic_Screen_Y, B_Vel_Screen_X, Top_Tic_Screen_Y)

            Rect_Tic.Y = Top_Tic_Screen_Y - Font.GetHeight
            drawingBuffer.Graphics.DrawString("v/V = 0.5", Font, Black_Solid_Brush, Rect_Tic, StringFormat)

        End If

        ' The first point seeds the previous screen position so each loop pass draws exactly one
        ' segment.
        Loop_Count = 1
        Contrl_Pt_X = Air_Foil_Profile_X(Loop_Count, Airfoil) / Chord(Airfoil)
        Contrl_Pt_B_Vel = Ref_Surface_Vel(Loop_Count) / Speed 'velocity ratio
        Last_B_Vel_Screen_X = Contrl_Pt_X * Scale_Factor + Center_X

        ' Only magnitude is plotted, since the velocity changes sign across the control point.
        If Contrl_Pt_B_Vel <= 0 Then Contrl_Pt_B_Vel = -Contrl_Pt_B_Vel 'absolute value of velocity
        ' Maps v/V to screen Y: a ratio of 1 lands on the baseline, 2 one Tic_Width above, 0 one
        ' Tic_Width below.
        Last_B_Vel_Screen_Y = -(Contrl_Pt_B_Vel - 1) * Tic_Width + Test_Count_Start

        ' Red segments run from point 1 up to the point before Test_Count_Stop; afterward
        ' Loop_Count equals Test_Count_B_Vel, or 2 if the range is empty, and the blue loop
        ' resumes from there.
        For Loop_Count = 2 To Test_Count_B_Vel - 1

            Contrl_Pt_X = Air_Foil_Profile_X(Loop_Count, Airfoil) / Chord(Airfoil)
            Contrl_Pt_B_Vel = Ref_Surface_Vel(Loop_Count) / Speed 'velocity ratio
            B_Vel_Screen_X = Contrl_Pt_X * Scale_Factor + Center_X

            If Contrl_Pt_B_Vel <= 0 Then Contrl_Pt_B_Vel = -Contrl_Pt_B_Vel 'absolute value of velocity

            B_Vel_Screen_Y = -(Contrl_Pt_B_Vel - 1) * Tic_Width + Test_Count_Start

            drawingBuffer.Graphics.DrawLine(Red_Pen, Last_B_Vel_Screen_X, Last_B_Vel_Screen_Y, _
                B_Vel_Screen_X, B_Vel_Screen_Y)

            Last_B_Vel_Screen_X = B_Vel_Screen_X
            Last_B_Vel_Screen_Y = B_Vel_Screen_Y

        Next Loop_Count

        ' Joins the red and blue parts through the control point, plotted at v/V 0, one Tic_Width
        ' below the baseline.
        B_Vel_Screen_X = Contrl_Pt_B_Vel_Screen_X 'control point
        Contrl_Pt_B_Vel = 0

        B_Vel_Screen_Y = -(Contrl_Pt_B_Vel - 1) * Tic_Width + Test_Count_Start
        drawingBuffer.Graphics.DrawLine(Red_Pen, Last_B_Vel_Screen_X, Last_B_Vel_Screen_Y, _
            B_Vel_Screen_X, B_Vel_Screen_Y)

        Last_B_Vel_Screen_X = B_Vel_Screen_X
        Last_B_Vel_Screen_Y = B_Vel_Screen_Y

        ' Blue segments continue from the control point through each remaining point up to 2 *
        ' Foil_Data_Count - 1.
        Do While Loop_Count < 2 * Foil_Data_Count(Airfoil)

            Contrl_Pt_X = Air_Foil_Profile_X(Loop_Count, Airfoil) / Chord(Airfoil)
            Contrl_Pt_B_Vel = Ref_Surface_Vel(Loop_Count) / Speed 'velocity ratio
            B_Vel_Screen_X = Contrl_Pt_X * Scale_Factor + Center_X

            If Contrl_Pt_B_Vel <= 0 Then Contrl_Pt_B_Vel = -Contrl_Pt_B_Vel 'absolute value of velocity

            B_Vel_Screen_Y = -(Contrl_Pt_B_Vel - 1) * Tic_Width + Test_Count_Start

            drawingBuffer.Graphics.DrawLine(Blue_Pen, Last_B_Vel_Screen_X, Last_B_Vel_Screen_Y, _
                B_Vel_Screen_X, B_Vel_Screen_Y)

            Last_B_Vel_Screen_X = B_Vel_Screen_X
            Last_B_Vel_Screen_Y = B_Vel_Screen_Y

            Loop_Count = Loop_Count + 1
        Loop

        ' Smooth mode draws only the curve, skipping the control point marker and the viscous
        ' markers.
        If mnuSmoothSelected = True Then
            GoTo Release_Drawing_Objects
        End If

        ' The green marker sits at the control point's position on the airfoil outline, not on the
        ' chart.
        drawingBuffer.Graphics.FillEllipse(Green_Solid_Small_Circle, New Rectangle(Contrl_Pt_B_Vel_Screen_X - Circle_Screen_Small / 2, _
            Contrl_Pt_B_Vel_Screen_Y - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))

        If mnuViscous.Checked = True Then

            ' Upper values are compared against the last Airfoil_Surface entry, while lower values
            ' only need to be positive, to decide whether each marker pair is drawn.
            Perturbation_B_Vel = Interpolate_1(Airfoil, "Upper_Transition_Length")

            Lower_Transition_Length = Interpolate_1(Airfoil, "Lower_Transition_Length")
            Transition_Ref_Length = Interpolate_1(Airfoil, "Upper_Separation_Length")

            Lower_Separation_Length = Interpolate_1(Airfoil, "Lower_Separation_Length")

            If Lower_Separation_Length > 0 Then

                ' Contrl_Pt_X, Contrl_Pt_B_Vel and n are read after this call as the marker's x,
                ' profile y and velocity; unlike the control point, x and y are divided by chord
                ' only when used here.
                Call TransitionGraphics(Airfoil, Lower_Separation_Length, Contrl_Pt_X, _
                    Contrl_Pt_B_Vel, n, Ref_Surface_Vel)

                Last_B_Vel_Screen_X = Contrl_Pt_X / Chord(Airfoil) * Scale_Factor + Center_X
                ' Lower markers plot -n/Speed through the curve's mapping: n/Speed = -1.2 gives a
                ' ratio of 1.2, so the marker is 0.2 Tic_Width above the baseline.
                Last_B_Vel_Screen_Y = CInt((1 + n / Speed) * Tic_Width) + Test_Count_Start

                ' The second marker of each pair shares the chart X but takes the profile Y,
                ' placing it on the airfoil outline.
                B_Vel_Screen_Y = -Contrl_Pt_B_Vel / Chord(Airfoil) * Scale_Factor + Center_Y

                ' Separation markers use the large circle and transition markers the medium one.
                drawingBuffer.Graphics.FillEllipse(Red_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Large / 2, _
                        Last_B_Vel_Screen_Y - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))

                drawingBuffer.Graphics.FillEllipse(Red_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Large / 2, _
                        B_Vel_Screen_Y - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))

            End If

            If Lower_Transition_Length > 0 Then

                Call TransitionGraphics(Airfoil, Lower_Transition_Length, Contrl_Pt_X, _
                    Contrl_Pt_B_Vel, n, Ref_Surface_Vel)

                Last_B_Vel_Screen_X = Contrl_Pt_X / Chord(Airfoil) * Scale_Factor + Center_X
                Last_B_Vel_Screen_Y = CInt((1 + n / Speed) * Tic_Width) + Test_Count_Start

                B_Vel_Screen_Y = -Contrl_Pt_B_Vel / Chord(Airfoil) * Scale_Factor + Center_Y

                drawingBuffer.Graphics.FillEllipse(Red_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Medium / 2, _
                        Last_B_Vel_Screen_Y - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))

                drawingBuffer.Graphics.FillEllipse(Red_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Medium / 2, _
                        B_Vel_Screen_Y - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))

            End If

            If Perturbation_B_Vel < Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then

                Call TransitionGraphics(Airfoil, Perturbation_B_Vel, Contrl_Pt_X, _
                    Contrl_Pt_B_Vel, n, Ref_Surface_Vel)

                Last_B_Vel_Screen_X = Contrl_Pt_X / Chord(Airfoil) * Scale_Factor + Center_X
                ' Upper markers plot n/Speed directly, with no sign flip.
                Last_B_Vel_Screen_Y = CInt((1 - n / Speed) * Tic_Width) + Test_Count_Start

                B_Vel_Screen_Y = -Contrl_Pt_B_Vel / Chord(Airfoil) * Scale_Factor + Center_Y

                drawingBuffer.Graphics.FillEllipse(Blue_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Medium / 2, _
                        Last_B_Vel_Screen_Y - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))

                drawingBuffer.Graphics.FillEllipse(Blue_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Medium / 2, _
                        B_Vel_Screen_Y - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))

            End If

            If Transition_Ref_Length < Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then

                Call TransitionGraphics(Airfoil, Transition_Ref_Length, Contrl_Pt_X, _
                    Contrl_Pt_B_Vel, n, Ref_Surface_Vel)

                Last_B_Vel_Screen_X = Contrl_Pt_X / Chord(Airfoil) * Scale_Factor + Center_X
                Last_B_Vel_Screen_Y = CInt((1 - n / Speed) * Tic_Width) + Test_Count_Start

                B_Vel_Screen_Y = -Contrl_Pt_B_Vel / Chord(Airfoil) * Scale_Factor + Center_Y

                drawingBuffer.Graphics.FillEllipse(Blue_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Large / 2, _
                        Last_B_Vel_Screen_Y - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))

                drawingBuffer.Graphics.FillEllipse(Blue_Solid_Large_Circle, New Rectangle(Last_B_Vel_Screen_X - Circle_Screen_Large / 2, _
                        B_Vel_Screen_Y - Circle_Screen_Large / 2, Circle_Screen_Large, Circle_Screen_Large))

            End If

        End If

' Reached by falling through and through Resume from the error handler.
Release_Drawing_Objects:
        Black_Pen.Dispose()
        Red_Pen.Dispose()
        Blue_Pen.Dispose()

        Green_Solid_Small_Circle.Dispose()
        Red_Solid_Large_Circle.Dispose()
        Blue_Solid_Large_Circle.Dispose()
        Black_Solid_Brush.Dispose()

        Font.Dispose()
        StringFormat.Dispose()
        Exit Sub

' Any run-time error after the handler is armed lands here; Resume clears it and continues at the
' disposal block.
Display_Errors:
        'error handler for bad airfoil shapes resulting in erratic velocity values
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Velocity_Draw subroutine." & vbCrLf & _
            "Please report all errors to support@wingdesign.example", MsgBoxStyle.OkOnly)
        Resume Release_Drawing_Objects

    End Sub
#End Region

End Class
