' Plots the local-to-freestream velocity ratio along the airfoil surface on Form1.Big_Picture.
' Each point takes x from X_Data and y from V scaled by a cosine ratio of Circle_Theta, A_O_A and
' Alpha_Zero. Which surface is emphasised, and which Theta_Slope interval is highlighted, depends
' on Front_Control, Recovery_Control, mnuUpper and the checked menu item. Drawing goes to an
' off-screen buffer, which is shown, copied to the clipboard as a bitmap, and followed by a call
' to Inviscid_Lift_Pitch. The form-level Scale_Factor and Center_X are rewritten here on every
' call.
Partial Class frmCreate
    Inherits System.Windows.Forms.Form

#Region " Subs & Functions that Draw to the screen "

    ''' <summary>
    ''' Draws the whole plot from scratch on each call, with one of five layouts: front upper, front
    ''' lower, recovery upper, recovery lower, or the plain two-colour curve used when neither
    ''' control flag is set.
    ''' </summary>
    Sub Velocity_Draw()

        Dim Reg_Color As New SolidBrush(Color.White)
        Dim Small_Color As New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        Dim pn As New Pen(Color.FromArgb(255, 0, 0, 0))
        Dim Font As New Font("Arial", Screen_Font_Size)
        ' Small_Color and pn are recoloured many times below, so each drawing stage must set its
        ' colours before it draws.
        Dim Draw_Format As New StringFormat()

        Dim tmpI, i As Integer
        Dim H1, H2, V1, V2 As Integer
        Dim V_Center_Y, Velocity_Scaler As Integer
        Dim View_Rec As Rectangle
        Dim Screen_Slope As Integer

        ' Far alignment right-justifies each label inside View_Rec, so the text ends at the right
        ' end of its reference line.
        Draw_Format.Alignment = StringAlignment.Far

        pn.Width = Parameter_Screen_Thin_Width

        ' All drawing goes to a buffer allocated over the picture box and appears at once in the
        ' single Render call further down.
        Dim cur As BufferedGraphicsContext = BufferedGraphicsManager.Current

        Dim bgTarget As Graphics = Form1.Big_Picture.CreateGraphics
        Dim bg As BufferedGraphics = cur.Allocate(bgTarget, _
                               Form1.Big_Picture.DisplayRectangle)

        Dim g As Graphics = bg.Graphics

        ' Painting the whole panel white erases the previous plot, because nothing else clears it.
        g.FillRectangle(Reg_Color, New Rectangle(0, 0, _
                   Form1.Big_Picture.Width, Form1.Big_Picture.Height))

        ' From here on any runtime error, including an array index run past the data, jumps to
        ' PROC_ERR.
        On Error GoTo PROC_ERR

        ' Example: a width of 800 gives Scale_Factor 760 and Center_X 400, so chord x = 0 maps to
        ' 20 px and x = 1 maps to 780 px.
        Scale_Factor = CInt(0.95 * Form1.Big_Picture.Width)

        Center_X = CInt(Form1.Big_Picture.Width / 2)
        V_Center_Y = CInt(Form1.Big_Picture.Height / 2)
        ' Velocity_Scaler is the pixel span of one unit of v/V; a height of 600 with
        ' Velocity_Scale 1000 gives 150 px.
        Velocity_Scaler = CInt(Form1.Big_Picture.Height * Velocity_Scale / 4000.0)

        ' The three reference lines share the chord's horizontal extent; v/V = 1.0 sits on the
        ' vertical centre.
        H1 = CInt(-0.5 * Scale_Factor + Center_X)
        H2 = CInt(0.5 * Scale_Factor + Center_X)
        V1 = V_Center_Y
        bg.Graphics.DrawLine(pn, H1, V1, H2, V1)
        ' The label box is one font height tall and lies just above the line, so the text never
        ' overlaps the line.
        View_Rec = New Rectangle(H1, CInt(V1 - Font.GetHeight), H2 - H1, CInt(Font.GetHeight))
        bg.Graphics.DrawString("v/V = 1.0", Font, Small_Color, View_Rec, Draw_Format)
        ' Higher speeds plot higher because screen y grows downward; with a scaler of 150 and a
        ' centre of 300, v/V = 1.5 lands at y = 225.
        V1 = CInt(-0.5 * Velocity_Scaler + V_Center_Y)
        bg.Graphics.DrawLine(pn, H1, V1, H2, V1)
        View_Rec.Y = CInt(V1 - Font.GetHeight)
        bg.Graphics.DrawString("v/V = 1.5", Font, Small_Color, View_Rec, Draw_Format)
        V1 = CInt(0.5 * Velocity_Scaler + V_Center_Y)
        bg.Graphics.DrawLine(pn, H1, V1, H2, V1)
        View_Rec.Y = CInt(V1 - Font.GetHeight)
        bg.Graphics.DrawString("v/V = 0.5", Font, Small_Color, View_Rec, Draw_Format)

        If Front_Control Then
            If mnuUpper.Checked Then

                ' Screen_Slope picks the Theta_Slope interval to highlight on the upper side, from
                ' 1 to 6; when none of the five items is checked, it falls back to 6.
                If Sixth.Checked Then
                    Screen_Slope = 1
                ElseIf Fifth.Checked Then
                    Screen_Slope = 2
                ElseIf Forth.Checked Then
                    Screen_Slope = 3
                ElseIf Third.Checked Then
                    Screen_Slope = 4
                ElseIf Second.Checked Then
                    Screen_Slope = 5
                Else
                    Screen_Slope = 6
                End If

                ' Scans forward until the shifted angle Circle_Theta - 2*Alpha_Zero passes Pi,
                ' then steps back. This leaves i on the last point at or below Pi. If no point
                ' passes Pi, the scan runs off the array and ends in PROC_ERR.
                i = 1
                Do While (Circle_Theta(i) - 2 * Alpha_Zero(Airfoil) <= Pi)
                    i = i + 1
                Loop
                i = i - 1

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                ' The y value is -(ratio - 1)*Velocity_Scaler + V_Center_Y, where ratio =
                ' V*|cos(θ/2 - A_O_A - α0)| / cos(θ/2 - α0). A ratio of 1.2 with a scaler of 150
                ' and a centre of 300 gives y = 270. H1/H2 hold the previous point's x and y, and
                ' V1/V2 hold the current point's.
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                ' First draws the opposite surface, from just past that boundary to the last
                ' point, in light red as context.
                i = i + 1

                pn.Color = Color.FromArgb(255, 255, 166, 166)

                ' Each pass draws one segment from the previous point to point i, then makes the
                ' current point the previous one.
                Do Until i > Foil_Data_Count(Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

                ' Restarts at the first point to trace the upper side in light blue up to the
                ' first Theta_Slope boundary.
                i = 1

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                i = 2

                pn.Color = Color.FromArgb(255, 166, 166, 255)

                Do While (i < Theta_Slope(1, Airfoil))

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

                pn.Color = Color.FromArgb(255, 166, 166, 255)

                ' Continues the same light blue through the point at Theta_Slope(Screen_Slope)
                ' inclusive, so the chosen interval starts exactly on a boundary point.
                Do Until i > Theta_Slope(Screen_Slope, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

                ' For intervals 1 to 5, the chosen interval runs to the next boundary and is drawn
                ' in solid blue with a dot on every point.
                If Screen_Slope < 6 Then

                    Small_Color.Color = Color.FromArgb(255, 0, 0, 255)
                    pn.Color = Color.FromArgb(255, 0, 0, 255)

                    Do While (i < Theta_Slope(Screen_Slope + 1, Airfoil))

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i + 1

                    Loop

                    ' The segment into the closing boundary point is drawn without a dot, because
                    ' the boundary markers added below cover that point.
                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))
                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                    ' The remainder of the upper side, up to the Pi crossing, returns to light
                    ' blue.
                    pn.Color = Color.FromArgb(255, 166, 166, 255)

                    Do While (Circle_Theta(i) - 2 * Alpha_Zero(Airfoil) <= Pi)

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i + 1

                    Loop

                Else

                    ' Interval 6 has no next boundary, so the highlight runs from Theta_Slope(6)
                    ' to the end of the upper side.
                    Small_Color.Color = Color.FromArgb(255, 0, 0, 255)
                    pn.Color = Color.FromArgb(255, 0, 0, 255)

                    Do While (Circle_Theta(i) - 2 * Alpha_Zero(Airfoil) <= Pi)

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i + 1

                    Loop

                End If

                Small_Color.Color = Color.FromArgb(255, 128, 128, 255)

                ' Marks all six upper boundaries with small light-blue dots, whichever interval is
                ' selected.
                For tmpI = 1 To 6

                    i = Theta_Slope(tmpI, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))


                Next

            Else
                ' On the lower side the intervals are numbered 7 to 12, mirrored against the upper
                ' side, with 7 as the fallback.
                If Sixth.Checked Then
                    Screen_Slope = 12
                ElseIf Fifth.Checked Then
                    Screen_Slope = 11
                ElseIf Forth.Checked Then
                    Screen_Slope = 10
                ElseIf Third.Checked Then
                    Screen_Slope = 9
                ElseIf Second.Checked Then
                    Screen_Slope = 8
                Else
                    Screen_Slope = 7
                End If

                ' Scans backward while the shifted angle is at or above Pi, then steps forward,
                ' leaving i on the first point of the lower side.
                i = Foil_Data_Count(Airfoil)

                Do While (Circle_Theta(i) - 2 * Alpha_Zero(Airfoil) >= Pi)
                    i = i - 1
                Loop
                i = i + 1

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                ' Draws the upper side backward to the first point in light blue as context.
                i = i - 1

                pn.Color = Color.FromArgb(255, 166, 166, 255)

                Do Until i < 1

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop

                ' The lower side is traced backward from the last point, so Theta_Slope indices
                ' fall from 12 toward 7 along the way.
                i = Foil_Data_Count(Airfoil)

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                i = Foil_Data_Count(Airfoil) - 1

                pn.Color = Color.FromArgb(255, 255, 166, 166)

                Do While i > Theta_Slope(12, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop

                pn.Color = Color.FromArgb(255, 255, 166, 166)

                ' Continues in light red down to and including the point at
                ' Theta_Slope(Screen_Slope).
                Do Until i < Theta_Slope(Screen_Slope, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop

                ' For intervals 8 to 12, the highlight runs down to the boundary of the interval
                ' numbered one lower, in solid red with dots.
                If Screen_Slope > 7 Then

                    Small_Color.Color = Color.FromArgb(255, 255, 0, 0)
                    pn.Color = Color.FromArgb(255, 255, 0, 0)

                    Do While i > Theta_Slope(Screen_Slope - 1, Airfoil)

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i - 1

                    Loop

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))
                    pn.Color = Color.FromArgb(255, 255, 0, 0)
                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)
                    H1 = V1
                    H2 = V2

                    ' The loop test looks at point i+1, so it draws one point at or below Pi as
                    ' well, which joins the lower trace to the upper curve.
                    i = i - 1
                    pn.Color = Color.FromArgb(255, 255, 166, 166)
                    Do While Circle_Theta(i + 1) - 2 * Alpha_Zero(Airfoil) > Pi

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i - 1

                    Loop

                Else
                    Small_Color.Color = Color.FromArgb(255, 255, 0, 0)
                    pn.Color = Color.FromArgb(255, 255, 0, 0)


                    ' Interval 7 is highlighted all the way to the Pi crossing; the test uses >=
                    ' here, against > in the branch above.
                    Do While Circle_Theta(i + 1) - 2 * Alpha_Zero(Airfoil) >= Pi

                        V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                        V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                        bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                        H1 = V1
                        H2 = V2

                        i = i - 1

                    Loop

                End If

                Small_Color.Color = Color.FromArgb(255, 255, 128, 128)

                ' The lower boundaries get medium dots instead of the small ones used on the upper
                ' side.
                For tmpI = 12 To 7 Step -1

                    i = Theta_Slope(tmpI, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Medium / 2), CInt(V2 - Circle_Screen_Medium / 2), CInt(Circle_Screen_Medium), CInt(Circle_Screen_Medium)))

                Next
            End If
        ElseIf Recovery_Control Then
            ' Unlike the front layouts, the recovery layouts split the surfaces at an unshifted
            ' Circle_Theta of Pi, ignoring Alpha_Zero.
            If mnuUpper.Checked Then

                i = Foil_Data_Count(Airfoil)

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                i = Foil_Data_Count(Airfoil) - 1

                pn.Color = Color.FromArgb(255, 255, 166, 166)

                ' Draws the lower side in light red, walking backward from the last point until
                ' the angle drops below Pi.
                Do While Circle_Theta(i) >= Pi

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop

                pn.Color = Color.FromArgb(255, 166, 166, 255)

                ' Draws light blue down to and including Theta_Slope(1). After this loop V1/V2
                ' still hold the last point drawn, which the medium dot below marks.
                Do Until i < Theta_Slope(1, Airfoil)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop

                Small_Color.Color = Color.FromArgb(255, 128, 128, 255)
                bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Medium / 2), CInt(V2 - Circle_Screen_Medium / 2), CInt(Circle_Screen_Medium), CInt(Circle_Screen_Medium)))

                Small_Color.Color = Color.FromArgb(255, 0, 0, 255)
                pn.Color = Color.FromArgb(255, 0, 0, 255)

                ' From that boundary back to the first point is the highlighted stretch, drawn
                ' solid blue with a dot on every point.
                Do Until (i < 1)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i - 1

                Loop


            Else
                ' Mirrors the upper recovery case: it walks forward through the upper side in
                ' light blue, then through the lower side up to Theta_Slope(12).
                i = 1

                H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                i = i + 1

                pn.Color = Color.FromArgb(255, 166, 166, 255)

                Do While (Circle_Theta(i) <= Pi)

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

                pn.Color = Color.FromArgb(255, 255, 166, 166)

                Do Until (i > Theta_Slope(12, Airfoil))

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

                ' The medium dot marks the last point drawn, which is the Theta_Slope(12) point
                ' when the loop above ran.
                Small_Color.Color = Color.FromArgb(255, 255, 128, 128)
                bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Medium / 2), CInt(V2 - Circle_Screen_Medium / 2), CInt(Circle_Screen_Medium), CInt(Circle_Screen_Medium)))

                Small_Color.Color = Color.FromArgb(255, 255, 0, 0)
                pn.Color = Color.FromArgb(255, 255, 0, 0)

                ' Everything past Theta_Slope(12) to the last point is highlighted in solid red
                ' with dots.
                Do Until (i > Foil_Data_Count(Airfoil))

                    V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                    V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                    bg.Graphics.FillEllipse(Small_Color, New Rectangle(CInt(V1 - Circle_Screen_Small / 2), CInt(V2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                    bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                    H1 = V1
                    H2 = V2

                    i = i + 1

                Loop

            End If
        Else

            ' Without either control flag, the whole curve is drawn in one backward pass from the
            ' last point to the first.
            i = Foil_Data_Count(Airfoil)
            H1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
            H2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

            For i = Foil_Data_Count(Airfoil) - 1 To 1 Step -1

                ' The colour of each segment follows its earlier endpoint i+1: blue at or below
                ' the shifted Pi, red above it.
                If Circle_Theta(i + 1) - 2 * Alpha_Zero(Airfoil) <= Pi Then
                    pn.Color = Color.FromArgb(255, 0, 0, 255)
                Else
                    pn.Color = Color.FromArgb(255, 255, 0, 0)
                End If

                V1 = CInt((X_Data(i) - 0.5) * Scale_Factor + Center_X)
                V2 = CInt((-(V(i) * Math.Abs(Math.Cos((0.5 * Circle_Theta(i)) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos((0.5 * Circle_Theta(i)) - Alpha_Zero(Airfoil))) - 1) * Velocity_Scaler + V_Center_Y))

                ' Only this layout clamps y to the panel, keeping extreme ratios on screen; x is
                ' not clamped.
                If V2 >= Form1.Big_Picture.Height - 1 Then V2 = CInt(Form1.Big_Picture.Height - 1)
                If V2 <= 0 Then V2 = 1

                bg.Graphics.DrawLine(pn, H1, H2, V1, V2)

                H1 = V1
                H2 = V2

            Next

            ' Let's draw the whole foil.  Kinda weird to magically have to call this but
            ' for some reason it doesn't look good if you don't!
            Call New_Airfoil_Draw(bg)
        End If

        ' When this option is set, the airfoil is drawn over the finished plot in every layout.
        If ContinuousDisplay_Option Then
            Call New_Airfoil_Draw(bg)
        End If

        ' Copies the finished buffer to the visible picture box in one step.
        bg.Render(bgTarget)

        ' The bitmap is 10 px smaller in each dimension, so rendering into it drops the rightmost
        ' and bottom 10 px. A panel narrower than 10 px makes this throw and go to PROC_ERR.
        Dim bmp As New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)

        'Copy to clipboard
        My.Computer.Clipboard.Clear()

        ' SetImage is called inside the Using block, after Render has filled the bitmap, so the
        ' clipboard receives the drawn plot.
        Using gr As Graphics = Graphics.FromImage(bmp)
            bg.Render(gr)
            My.Computer.Clipboard.SetImage(bmp)
        End Using
        bmp.Dispose()

        bg.Dispose()
        bgTarget.Dispose()
        Reg_Color.Dispose()
        pn.Dispose()
        Small_Color.Dispose()
        Font.Dispose()
        Draw_Format.Dispose()


        ' Inviscid_Lift_Pitch runs only after a successful draw; the error path skips it and the
        ' clipboard copy.
        Call Inviscid_Lift_Pitch()

        ' Exiting here keeps the successful path from falling into PROC_ERR, which would dispose
        ' everything again and log an error.
        Exit Sub

' On error, the drawing objects are released and the sub's name is passed to
' SaveAllCreationParametersOnError. The panel keeps whatever it showed before, since Render may
' not have run.
PROC_ERR:
        bg.Dispose()
        bgTarget.Dispose()
        Reg_Color.Dispose()
        pn.Dispose()
        Small_Color.Dispose()
        Font.Dispose()
        Draw_Format.Dispose()
        SaveAllCreationParametersOnError("Velocity_Draw")

    End Sub

#End Region

End Class
