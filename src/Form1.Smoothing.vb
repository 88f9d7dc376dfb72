Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Management
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    Private Sub AirfoilCoordinateSelectedDraw(ByRef I As Integer)
        Dim SelectedBrush As Drawing.SolidBrush = New SolidBrush(Color.FromArgb(255, 0, 0, 255))
        Dim Big_Picture_Graphics As Drawing.Graphics
        Dim String_Data_Labels As String
        Dim String_To_Display As Font = New Font("Arial", 8)
        Dim Centering_Format As StringFormat = New StringFormat
        Centering_Format.Alignment = StringAlignment.Center
        Dim Marker_Screen_X As Integer
        Dim Marker_Screen_Y As Integer
        Dim Screen_Rectangle As Rectangle
        Dim X_Coordinate As Double
        Dim Y_Coordinate As Double
        Dim Screen_X_Coordinate As Integer
        Dim Screen_Y_Coordinate As Integer
        Dim Rotated_X As Double
        Dim Rotated_Y As Double

        Big_Picture_Graphics = Big_Picture.CreateGraphics()
        ' Any error ends the drawing silently.
        On Error GoTo TRY_AGAIN
        String_Data_Labels = ""
        If mnuGraphPressure.Checked Or _
            mnuGraphBoundary.Checked Then
            X_Coordinate = Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil)
            Y_Coordinate = Air_Foil_Profile_Y(I, Airfoil) / Chord(Airfoil)
        Else
            X_Coordinate = Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)
            Y_Coordinate = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)
        End If
        ' Rotates the chord-normalised point by the angle of attack. Screen y is then negated
        ' because screen rows grow downward.
        Rotated_X = Y_Coordinate * Math.Sin(A_O_A) + X_Coordinate * Math.Cos(A_O_A)
        Rotated_Y = Y_Coordinate * Math.Cos(A_O_A) - X_Coordinate * Math.Sin(A_O_A)
        Screen_X_Coordinate = (Rotated_X * Scale_Factor) + Center_X
        Screen_Y_Coordinate = (-Rotated_Y * Scale_Factor) + Center_Y
        If mnuGraphGamma.Checked Then
            Big_Picture_Graphics.FillEllipse(SelectedBrush, New Rectangle(Screen_X_Coordinate - (Circle_Screen_Large / 2), Screen_Y_Coordinate - (Circle_Screen_Large / 2), Circle_Screen_Large, Circle_Screen_Large))
            GammaPlot(I) = Interpolate_2(I, Airfoil, "Gamma")
            ' The gamma marker uses the profile angle at index 2*I - 1, while the pressure and
            ' boundary markers use index I. The marker is offset along the surface normal by
            ' |value| / scale.
            Marker_Screen_X = CInt((Rotated_X + Math.Cos(Air_Foil_Profile_Theta((2 * I) - 1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(GammaPlot(I)) / Vortex_Scale) * Scale_Factor) + Center_X
            Marker_Screen_Y = CInt(-(Rotated_Y + Math.Sin(Air_Foil_Profile_Theta((2 * I) - 1, Airfoil) - A_O_A + (Pi / 2)) * 100 * Math.Abs(GammaPlot(I)) / Vortex_Scale) * Scale_Factor) + Center_Y
            Big_Picture_Graphics.FillEllipse(SelectedBrush, New Rectangle(Marker_Screen_X - (Circle_Screen_Large / 2), Marker_Screen_Y - (Circle_Screen_Large / 2), Circle_Screen_Large, Circle_Screen_Large))
            ' When more than one graph is checked, the last matching block sets the label. The
            ' +0.5 shifts x/c from the centred range to 0..1.
            String_Data_Labels = "x/c: " + FormatNumber(X_Coordinate + 0.5, 3) + ControlChars.NewLine + _
                                 "y/c: " + FormatNumber(Y_Coordinate, 3) + ControlChars.NewLine + _
                                 FormatNumber(GammaPlot(I), 5)
        End If
        If mnuGraphPressure.Checked Then
            Big_Picture_Graphics.FillEllipse(SelectedBrush, New Rectangle(Screen_X_Coordinate - (Circle_Screen_Large / 2), Screen_Y_Coordinate - (Circle_Screen_Large / 2), Circle_Screen_Large, Circle_Screen_Large))
            PressPlot(I) = Interpolate_2(I, Airfoil, "Press_Coef")
            Marker_Screen_X = ((Rotated_X + Math.Cos(Air_Foil_Profile_Theta(I, Airfoil) - A_O_A + (Pi / 2)) * Math.Abs(PressPlot(I)) / Press_Scale) * Scale_Factor) + Center_X
            Marker_Screen_Y = ((-(Rotated_Y + Math.Sin(Air_Foil_Profile_Theta(I, Airfoil) - A_O_A + (Pi / 2)) * Math.Abs(PressPlot(I)) / Press_Scale)) * Scale_Factor) + Center_Y
            Big_Picture_Graphics.FillEllipse(SelectedBrush, New Rectangle(Marker_Screen_X - (Circle_Screen_Large / 2), Marker_Screen_Y - (Circle_Screen_Large / 2), Circle_Screen_Large, Circle_Screen_Large))
            String_Data_Labels = "x/c: " + FormatNumber(X_Coordinate + 0.5, 3) + ControlChars.NewLine + _
                                 "y/c: " + FormatNumber(Y_Coordinate, 3) + ControlChars.NewLine + _
                                 FormatNumber(PressPlot(I), 5)
        End If
        If mnuGraphBoundary.Checked Then
            BL_Thickness(I) = Interpolate_2(I, Airfoil, "Boundary_Thickness")
            ' This overwrites X_Coordinate and Y_Coordinate with the rotated boundary-layer point,
            ' so the label shows that offset position, not the surface point.
            X_Coordinate = (Air_Foil_Profile_Y(I, Airfoil) + Math.Sin(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale) / Chord(Airfoil) * Math.Sin(A_O_A) + (Air_Foil_Profile_X(I, Airfoil) + Math.Cos(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale) / Chord(Airfoil) * Math.Cos(A_O_A)
            Y_Coordinate = (Air_Foil_Profile_Y(I, Airfoil) + Math.Sin(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale) / Chord(Airfoil) * Math.Cos(A_O_A) - (Air_Foil_Profile_X(I, Airfoil) + Math.Cos(Air_Foil_Profile_Theta(I, Airfoil) + Pi / 2) * BL_Thickness(I) * Boundary_Scale) / Chord(Airfoil) * Math.Sin(A_O_A)
            Marker_Screen_X = ((X_Coordinate) * Scale_Factor) + Center_X
            Marker_Screen_Y = ((-Y_Coordinate) * Scale_Factor) + Center_Y
            Big_Picture_Graphics.FillEllipse(SelectedBrush, New Rectangle(Marker_Screen_X - (Circle_Screen_Large / 2), Marker_Screen_Y - (Circle_Screen_Large / 2), Circle_Screen_Large, Circle_Screen_Large))
            String_Data_Labels = "x/c: " + FormatNumber(X_Coordinate + 0.5, 3) + ControlChars.NewLine + _
                                 "y/c: " + FormatNumber(Y_Coordinate, 3) + ControlChars.NewLine + _
                                 FormatNumber(BL_Thickness(I) / Chord(Airfoil), 7)
        End If
        ' The same brush, now black, is reused for the label text after the blue markers.
        SelectedBrush.Color = Color.FromArgb(255, 0, 0, 0)
        Screen_Rectangle = New Rectangle(Marker_Screen_X - 40, Marker_Screen_Y, 80, 3 * String_To_Display.GetHeight)
        ' The label goes above the marker when the marker lies above the surface point and below
        ' it otherwise, so the text stays off the profile.
        If Marker_Screen_Y < Screen_Y_Coordinate Then
            Screen_Rectangle.Y = Marker_Screen_Y - CInt(3.5 * String_To_Display.GetHeight)
        Else
            Screen_Rectangle.Y = Marker_Screen_Y + CInt(0.5 * String_To_Display.GetHeight)
        End If
        Big_Picture_Graphics.DrawString(String_Data_Labels, String_To_Display, SelectedBrush, Screen_Rectangle, Centering_Format)
        Big_Picture_Graphics.Dispose()
        SelectedBrush.Dispose()
        String_To_Display.Dispose()
        Centering_Format.Dispose()
        Exit Sub
TRY_AGAIN:
    End Sub
    Private Sub SelectedLineDraw()
        ' ****************************************************************************************
        ' * Entry point SelectedLineDraw.  Draws point by point the velocity data.  Uses area    *
        ' * above and below center of big picture to display greater than 100% and more than    *
        ' * -100% Velocity.  Velocity is divided by the free stream velocity, multiplied by the *
        ' * scale factor, and offset from the center line of the screen.                        *
        ' ****************************************************************************************
        Dim Large_Area_Velocity_Pen As System.Drawing.Pen = New Pen(Drawing.Color.FromArgb(255, 0, 0, 0), Parameter_Screen_Thin_Width + 1)
        Dim X1_Screen As Integer
        Dim X2_Screen As Integer
        Dim Y1_Screen As Integer
        Dim Y2_Screen As Integer
        Dim Y_Scale_Center As Integer
        Dim i1 As Integer
        Dim i_First As Integer
        Dim i_Last As Integer
        Dim Y_Velocity_1 As Double
        Dim X_Velocity_1 As Double
        Dim Y_Scale_Velocity As Integer
        Dim Big_Picture_Graphic As Drawing.Graphics

        ' Setup the constructor that is specifying the color and width of the pen.

        ' Start the graphics object.

        Big_Picture_Graphic = Big_Picture.CreateGraphics()
        On Error GoTo ERRORZ
        ' Orders the range so that i_First >= i_Last, whichever end was selected first.
        If SmoothFirst > SmoothLast Then
            i_First = SmoothFirst
            i_Last = SmoothLast
        Else
            i_Last = SmoothFirst
            i_First = SmoothLast
        End If
        ' Setup the velocity line center
        Y_Scale_Center = Big_Picture.Height / 2
        ' Setup the velocity line data in Y direction.  For 100% area is Big_Picture.Height / 4
        Y_Scale_Velocity = Big_Picture.Height * Velocity_Scale / 4000

        ' Profile arrays are indexed at 2*I - 1 for data point I, so the range runs from 2*i_Last
        ' - 1 to 2*i_First - 1.
        i1 = 2 * i_Last - 1
        X_Velocity_1 = Air_Foil_Profile_X(i1, Airfoil) / Chord(Airfoil)
        Y_Velocity_1 = -Interpolate_2(i1, Airfoil, "Velocity") / Free_Stream(0, Airfoil)
        If Y_Velocity_1 < 0 Then Y_Velocity_1 = -Y_Velocity_1
        X1_Screen = (X_Velocity_1) * Scale_Factor + Center_X
        ' A velocity ratio of 1 (free stream) falls on the centre line. With Y_Scale_Velocity =
        ' 100, a ratio of 2 plots 100 pixels above the centre.
        Y1_Screen = (-(Y_Velocity_1 - 1)) * Y_Scale_Velocity + Y_Scale_Center
        ' Values beyond the picture are clamped to rows 1 through Height - 1 so the line stays
        ' visible.
        If Y1_Screen >= Big_Picture.Height - 1 Then Y1_Screen = Big_Picture.Height - 1
        If Y1_Screen <= 0 Then Y1_Screen = 1

        For i1 = i1 + 1 To 2 * i_First - 1
            X_Velocity_1 = Air_Foil_Profile_X(i1, Airfoil) / Chord(Airfoil)
            Y_Velocity_1 = -Interpolate_2(i1, Airfoil, "Velocity") / Free_Stream(0, Airfoil)
            If Y_Velocity_1 < 0 Then Y_Velocity_1 = -Y_Velocity_1
            X2_Screen = (X_Velocity_1) * Scale_Factor + Center_X
            Y2_Screen = (-(Y_Velocity_1 - 1)) * Y_Scale_Velocity + Y_Scale_Center
            If Y2_Screen >= Big_Picture.Height - 1 Then Y2_Screen = Big_Picture.Height - 1
            If Y2_Screen <= 0 Then Y2_Screen = 1
            Big_Picture_Graphic.DrawLine(Large_Area_Velocity_Pen, X1_Screen, Y1_Screen, X2_Screen, Y2_Screen)
            X1_Screen = X2_Screen : Y1_Screen = Y2_Screen
        Next i1

        Large_Area_Velocity_Pen.Dispose()
        Big_Picture_Graphic.Dispose()
ERRORZ:
    End Sub
    Private Sub SmoothUndoLast()
        Dim I As Integer
        On Error GoTo Error_trap
        ' Restores by index up to the current point count, so it relies on the count being
        ' unchanged since the last Smooth.
        For I = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(I, Airfoil) = Save_X_Data(I)
            Air_Foil_Data_Y(I, Airfoil) = Save_Y_Data(I)
        Next
        Calculate_Smooth()
        ' If recalculation fails, the point count is set to zero, which empties the airfoil, and
        ' the display is not refreshed.
        If ErrorFlag Then Foil_Data_Count(Airfoil) = 0 : Exit Sub
        Display()
        Exit Sub
Error_trap:
        SaveAllParametersOnError("SmoothUndoLast")
    End Sub
    Private Sub Smooth()

        ' Entry point for smooth button in airfoil command group.  Smooths based on selected
        ' points. Uses splines, so there will be n-1 polynomials, s(x) = A + Bx + Cx^2 + Dx^3
        ' from point 1-2, 2-3, ..., n-1-n.  Spline_A, Spline_B, Spline_C, and Spline_D are
        ' constants.

        Dim I As Integer
        Dim Spline_Index As Integer

        ' The copy must come before any change to Air_Foil_Data_Y so that SmoothUndoLast can
        ' restore it.
        On Error GoTo Error_trap
        ' Save data into one dimensional arrays for use down the line to undo.
        For I = 1 To Foil_Data_Count(Airfoil)
            Save_X_Data(I) = Air_Foil_Data_X(I, Airfoil)
            Save_Y_Data(I) = Air_Foil_Data_Y(I, Airfoil)
        Next
        ErrorFlag = False
        ' Need to get data from airfoil point count to trailing edge first.  Do not smooth
        ' these points.  Save the data into the Spline_Y and Spline_X arrays.
        I = Foil_Data_Count(Airfoil) + 1
        ' Nodes are collected from the last point down to point 1. Example with 10 points,
        ' SmoothFirst 3 and SmoothLast 7: points 10 to 7 are always kept, 6 to 3 only if selected,
        ' and 2 to 1 always kept. This assumes SmoothFirst <= SmoothLast; otherwise the middle
        ' loop adds nothing.
        Spline_Index = 0
        Do While I > SmoothLast
            I = I - 1
            Spline_Index = Spline_Index + 1
            Spline_X(Spline_Index) = X2Theta(I)
            Spline_Y(Spline_Index) = Air_Foil_Data_Y(I, Airfoil)
        Loop
        ' Now loop through the data from SmoothLast to SmoothFirst.  Check the status of the
        ' selection box in the dgGrid. If the point is selected save the data in the Spline_Y
        ' and Spline_X.  Otherwise continue to the next point.
        Do While I > SmoothFirst
            I = I - 1
            ' Test if selection was checked
            If SmoothSelected(I) Then
                Spline_Index = Spline_Index + 1
                Spline_X(Spline_Index) = X2Theta(I)
                Spline_Y(Spline_Index) = Air_Foil_Data_Y(I, Airfoil)
            End If
        Loop
        ' Now continue from SmoothFirst to the trailing edge.  Save all the data into the
        ' Spline_Y and Spline_X arrays.
        Do While I > 1
            I = I - 1
            Spline_Index = Spline_Index + 1
            Spline_X(Spline_Index) = X2Theta(I)
            Spline_Y(Spline_Index) = Air_Foil_Data_Y(I, Airfoil)
        Loop
        ' Now we have collected and separated all the points and stored them into the two
        ' arrays Spline_Y and Spline_X.  Calculate the coefficients for the last polynomial.
        Free_End_Spline_Coefficients(Spline_Index)
        ' Now go back and calculate the other end point for the polynomials.
        For I = 2 To Foil_Data_Count(Airfoil) - 1
            ' Every interior point is refitted, including points outside the selection, while
            ' points 1 and Foil_Data_Count keep their values. Unselected points in the range are
            ' fitted only from their neighbours.
            Air_Foil_Data_Y(I, Airfoil) = Spline_Fit(Spline_Index, X2Theta(I))
        Next
        ' Calculate the revised profile data including distance, coordinates, and slope.
        Calculate_Smooth()
        Display()
        Exit Sub
        ' ****************************************************************************************
Error_trap:
        SaveAllParametersOnError("Smooth")
        Exit Sub
    End Sub
    ''' <summary>
    ''' Uses the angle rather than x as the spline abscissa because x doubles back around the
    ''' profile, while the angle keeps rising through the flip to 2*Pi - angle.
    ''' </summary>
    Public Function X2Theta(ByRef I As Integer) As Double
        ' X2Theta takes the x coordinate of the point I and solves for the angle
        ' in radians that forms the x screen coordinate.

        ' *************************************************************************************
        ' The center x is one half and add one to offset between 0 and 2 the expression is run
        ' through the interval of -1 to 1 and then solved for the angle in radians.  if the
        ' x location offset to the center of chord is less than the prior point's x coordinate
        ' then translate to the second (x < 0) or third (x < 1) quadrant.
        ' *************************************************************************************
        Dim z As Double
        On Error GoTo Error_trap
        ' Maps x/c from -0.5..0.5 (chord centred at zero) onto z from -1 to 1; in effect z =
        ' 2*x/c, so x/c = 0.25 gives z = 0.5.
        z = 0.5 + Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) : z = 2 * z - 1
        ' The end values are set directly because the general formula divides by Sqrt(1 - z^2),
        ' which is zero at z = 1 and z = -1.
        If z = 1 Then
            X2Theta = 0
        ElseIf z = -1 Then
            X2Theta = Pi
        Else
            ' Atan(-z/Sqrt(1-z^2)) + Pi/2 equals Acos(z), so z = 0 gives Pi/2 and z = 0.5 gives
            ' Pi/3.
            X2Theta = System.Math.Atan(-z / Math.Sqrt(-z * z + 1)) + 2 * System.Math.Atan(1)
        End If
        ' A point whose x is less than the previous point's x is mirrored into Pi..2*Pi. This
        ' reads index I - 1, so I = 1 compares against element 0.
        If Air_Foil_Data_X(I, Airfoil) < Air_Foil_Data_X(I - 1, Airfoil) Then
            X2Theta = 2 * Pi - X2Theta
        End If
' On an error the function returns whatever value was assigned before it, 0 if none.
Error_trap:
        Exit Function
    End Function
End Class
