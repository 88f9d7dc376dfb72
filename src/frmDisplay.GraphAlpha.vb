' Draws lift, pitching moment and, when the viscous menu item is checked, drag coefficients
' against angle of attack onto a caller-supplied drawing buffer. It snaps the shared LeftSide,
' RightSide, Upper and Lower limits to fixed steps based on the data's extremes. It then calls
' Plot_VS_Alpha for each curve and immediately draws the grid lines that belong to that curve's
' limits. Because each curve overwrites Upper and Lower, those grid calls must follow their own
' curve. A per-airfoil legend and optional Reynolds, transition and Mach lines are stacked from
' the top of the picture.
Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' drawingBuffer is late-bound, so it only needs a Graphics member. The Alpha, coefficient and
    ''' Reynolds arrays are read at rows 0 through Num_Alpha and columns 0 through Num_Airfoil - 1.
    ''' </summary>
    Sub GraphAlpha(ByRef drawingBuffer As Object)
        Dim myFont As Font = New Font("Arial", Screen_Font_Size)
        Dim myFormat As StringFormat = New StringFormat()
        Dim brush As New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        ' rect is reused as the layout box for every text line; its X, Y and Width are reassigned
        ' before each DrawString.
        Dim rect As New Rectangle(Picture1.Left, ((1 / 2) * myFont.GetHeight), Picture1.Width, myFont.GetHeight)
        Dim intCol, intRow, intAirfoil, intAirfoil2, intAirfoil3, intReyCol As Integer
        Dim strToPrint As String
        Dim fltX1, fltX2, fltY1, fltX3 As Double
        myFormat.Alignment = StringAlignment.Center
        ' Any run-time error shows a message, disposes the drawing objects and leaves the sub.
        On Error GoTo myerrorhandler

        ' --- Graph Coeffcieints of Lift, Drag, and Pitching Moment versus Angle of Attack
        intReyCol = 80


        ' --- Modify Scale for Alpha Axis
        fltX1 = Alpha(0, 0) / Degree
        ' Row 0 is taken as the first alpha and row Num_Alpha as the last, so this finds the
        ' widest range over all airfoils, in degrees.
        fltX2 = Alpha(Num_Alpha, 0) / Degree
        For intAirfoil = 0 To Num_Airfoil - 1
            If fltX1 > (Alpha(0, intAirfoil) / Degree) Then fltX1 = Alpha(0, intAirfoil) / Degree
            If fltX2 < (Alpha(Num_Alpha, intAirfoil) / Degree) Then fltX2 = Alpha(Num_Alpha, intAirfoil) / Degree
        Next intAirfoil

        ' LeftSide snaps to -8, -4 or 0, and anything below -8 still gets -8; e.g. a first alpha
        ' of -6 gives -8, while -2 gives -4.
        LeftSide = -8
        If fltX1 >= -4 And fltX1 < 0 Then
            LeftSide = -4
        ElseIf fltX1 >= 0 Then
            LeftSide = 0
        End If
        ' RightSide snaps up to a multiple of 4 between 12 and 32, capped at 32; e.g. 14 gives 16.
        ' Keeping both ends multiples of 4 lets the vertical grid loop land on both edges.
        RightSide = 12
        If fltX2 > 12 And fltX2 <= 16 Then
            RightSide = 16
        ElseIf fltX2 > 16 And fltX2 <= 20 Then
            RightSide = 20
        ElseIf fltX2 > 20 And fltX2 <= 24 Then
            RightSide = 24
        ElseIf fltX2 > 24 And fltX2 <= 28 Then
            RightSide = 28
        ElseIf fltX2 > 28 Then
            RightSide = 32
        End If

        'Modify the scale for the CM Axis

        fltY1 = Pitch_Mom_25(0, 0)
        ' Only the most negative moment across every alpha and airfoil sets the moment scale.
        For intRow = 0 To Num_Alpha
            For intCol = 0 To Num_Airfoil - 1
                If Pitch_Mom_25(intRow, intCol) < fltY1 Then fltY1 = Pitch_Mom_25(intRow, intCol)
            Next intCol
        Next intRow

        ' Lower becomes the first step below that minimum; e.g. -0.15 gives Lower -0.2.
        If fltY1 > -0.1 Then
            Lower = -0.1
        ElseIf fltY1 > -0.2 Then
            Lower = -0.2
        ElseIf fltY1 > -0.25 Then
            Lower = -0.25
        ElseIf fltY1 > -0.4 Then
            Lower = -0.4
        ElseIf fltY1 > -0.5 Then
            Lower = -0.5
        Else
            Lower = -1
        End If

        ' Upper = -2 * Lower puts zero one third of the way up the axis (e.g. -0.2 to 0.4). The
        ' drag and lift scales keep the same ratio, so all three zeros line up.
        Upper = -2 * Lower

        'Plot curves of the moment coefficients

        Call Plot_VS_Alpha(drawingBuffer, Upper, Lower, RightSide, LeftSide, 255, 0, 0, intReyCol, "Pitch_Mom_25")

        'Put grid line on graph
        fltY1 = Lower
        ' Six labelled right-side lines run from Lower to 0 in steps of |Lower|/5; for Lower -0.2
        ' they fall at -0.2, -0.16, ..., 0. fltX3 is each line's fraction of the plot height.
        For intCol = 1 To 6
            fltX3 = (fltY1 - Lower) / (Upper - Lower)
            Call Plot_Horizontal_Grid_Line_Right(drawingBuffer, fltX3, fltY1, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
            fltY1 = fltY1 - (Lower / 5)
        Next

        ' Without drag, ten unlabelled lines continue the same spacing from |Lower|/5 up to
        ' exactly Upper (-2 * Lower).
        If Form1.mnuViscous.Checked = False Then
            fltY1 = -1 * Lower / 5
            For intCol = 1 To 10
                fltX3 = (fltY1 - Lower) / (Upper - Lower)
                Call Plot_Horizontal_Grid_Line(drawingBuffer, fltX3, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
                fltY1 = fltY1 - (Lower / 5)
            Next intCol
        Else
            '    --- Plot the Drag Coefficient
            fltX2 = Drag_Coef(0, 0)

            ' Only the largest drag value sets the drag scale.
            For intRow = 0 To Num_Alpha
                For intCol = 0 To Num_Airfoil - 1
                    If Drag_Coef(intRow, intCol) > fltX2 Then fltX2 = Drag_Coef(intRow, intCol)
                Next intCol
            Next intRow

            ' Upper becomes the first step above the maximum; e.g. 0.03 gives 0.04. Lower is then
            ' -Upper/2, keeping zero at one third.
            If fltX2 < 0.02 Then
                Upper = 0.02
            ElseIf fltX2 < 0.025 Then
                Upper = 0.025
            ElseIf fltX2 < 0.04 Then
                Upper = 0.04
            ElseIf fltX2 < 0.05 Then
                Upper = 0.05
            ElseIf fltX2 < 0.08 Then
                Upper = 0.08
            ElseIf fltX2 < 0.1 Then
                Upper = 0.1
            Else
                Upper = 0.2
            End If
            Lower = -Upper / 2

            Call Plot_VS_Alpha(drawingBuffer, Upper, Lower, RightSide, LeftSide, 0, 255, 0, intReyCol, "Drag_Coef")

            '        Put grid line on graph
            fltY1 = 0
            ' These lines are spaced Upper/10, which is 1/15 of the axis height, the same spacing
            ' as the moment grid, so the lines coincide. Eleven lines label 0 to Upper on the
            ' right.
            For intCol = 1 To 11
                fltX3 = (fltY1 - Lower) / (Upper - Lower)

                Call Plot_Horizontal_Grid_Line_Right(drawingBuffer, fltX3, fltY1, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
                fltY1 = fltY1 + Upper / 10
            Next intCol
        End If

        'Plot the Lift Coefficient

        fltY1 = Lift_Coef(0, 0)
        ' Only the maximum, fltX2, drives the lift scale below.
        fltX2 = Lift_Coef(0, 0)

        For intRow = 0 To Num_Alpha
            For intCol = 0 To Num_Airfoil - 1
                If Lift_Coef(intRow, intCol) < fltY1 Then fltY1 = Lift_Coef(intRow, intCol)
                If Lift_Coef(intRow, intCol) > fltX2 Then fltX2 = Lift_Coef(intRow, intCol)
            Next intCol
        Next intRow

        ' Comparing a tenth of the maximum against the thresholds picks the next step up; e.g. a
        ' max of 1.35 gives 0.135, so Upper is 1.5 and Lower -0.75.
        fltX1 = fltX2 / 10

        If fltX1 < 0.1 Then
            Upper = 1
            Lower = -0.5
        ElseIf fltX1 < 0.12 Then
            Upper = 1.2
            Lower = -0.6
        ElseIf fltX1 < 0.15 Then
            Upper = 1.5
            Lower = -0.75
        ElseIf fltX1 < 0.2 Then
            Upper = 2
            Lower = -1
        ElseIf fltX1 < 0.25 Then
            Upper = 2.5
            Lower = -1.25
        ElseIf fltX1 < 0.3 Then
            Upper = 3
            Lower = -1.5
        ElseIf fltX1 < 0.35 Then
            Upper = 3.5
            Lower = -1.75
        Else
            Upper = 4
            Lower = -2
        End If

        ' The legend below shades each airfoil's colour by 255 - index * intReyCol, giving 255,
        ' 175, 95 and 15 for airfoils 0 to 3.
        Call Plot_VS_Alpha(drawingBuffer, Upper, Lower, RightSide, LeftSide, 0, 0, 255, intReyCol, "Lift_Coef")

        ' Vertical lines every 4 degrees are labelled with their angle; -8 to 16 gives seven
        ' lines.
        For intCol = LeftSide To RightSide Step 4
            fltX3 = (intCol - LeftSide) / (RightSide - LeftSide)
            Call Plot_Vertical_Grid_Line(drawingBuffer, fltX3, CDbl(intCol), Upper, Lower, RightSide, LeftSide, 0, 0, 0)
        Next intCol

        ' Left-side lift labels at 0, Upper/2 and Upper fall at fractions 1/3, 2/3 and 1 of the
        ' height.
        fltX3 = (0 - Lower) / (Upper - Lower)
        Call Plot_Horizontal_Grid_Line_Left(drawingBuffer, fltX3, 0, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
        fltX3 = (Upper / 2 - Lower) / (Upper - Lower)
        Call Plot_Horizontal_Grid_Line_Left(drawingBuffer, fltX3, Upper / 2, Upper, Lower, RightSide, LeftSide, 0, 0, 0)

        fltX3 = (Upper - Lower) / (Upper - Lower)
        Call Plot_Horizontal_Grid_Line_Left(drawingBuffer, fltX3, Upper, Upper, Lower, RightSide, LeftSide, 0, 0, 0)

        'print the airfoil names on the screen
        For intAirfoil = 0 To Num_Airfoil - 1
            ' Each airfoil gets an equal column of the middle 80% of the width; e.g. width 800
            ' with two airfoils gives 320-wide columns at X 80 and 400. The assignment to Integer
            ' rounds.
            intAirfoil2 = 0.8 * Picture1.Width / Num_Airfoil
            rect.X = 0.1 * Picture1.Width + intAirfoil * intAirfoil2
            rect.Width = intAirfoil2
            ' The row counter restarts for each column, so after the loop it holds the last
            ' column's row count; the shared lines below continue from there.
            intAirfoil3 = 0

            strToPrint = Header(intAirfoil)
            rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
            drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            intAirfoil3 = intAirfoil3 + 1


            strToPrint = "Coefficient of Lift"
            rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
            ' Each legend entry is drawn in the same hue and shade as its curve.
            brush.Color = Color.FromArgb(255, 0, 0, 255 - intAirfoil * intReyCol)
            drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)

            If Form1.mnuViscous.Checked Then
                intAirfoil3 = intAirfoil3 + 1
                strToPrint = "Drag Coefficient"
                rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
                brush.Color = Color.FromArgb(255, 0, 255 - intAirfoil * intReyCol, 0)
                drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            End If
            intAirfoil3 = intAirfoil3 + 1
            strToPrint = "Pitch Coefficient"
            rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
            brush.Color = Color.FromArgb(255, 255 - intAirfoil * intReyCol, 0, 0)
            drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)

            ' The brush is set back to black for the remaining text lines.
            brush.Color = Color.FromArgb(255, 0, 0, 0)

            If Form1.mnuWing.Checked = True Then
                intAirfoil3 = intAirfoil3 + 1
                ' In wing mode, each column also shows the Reynolds range from the first to the
                ' last alpha row.
                strToPrint = Format(Reynolds(0, intAirfoil), "0.00e+00") & " - " & Format(Reynolds(Num_Alpha, intAirfoil), "0.00e+00")
                rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
                drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            End If
        Next intAirfoil

        ' The shared lines below are centred across the whole 80% band rather than one column.
        rect.X = (1 / 10) * Picture1.Width
        rect.Width = (8 / 10) * Picture1.Width

        'print the Reynolds number
        If Form1.mnuViscous.Checked Then

            ' Constant-lift mode reports the range from airfoil 0 only. Otherwise a single value
            ' for the shared Airfoil index is shown, unless wing mode already printed ranges per
            ' column.
            If Form1.mnuConstantLift.Checked = True Then
                intAirfoil3 = intAirfoil3 + 1
                strToPrint = "Constant Lift Reynolds Number: " & Format(Reynolds(0, 0), "0.00e+00") & " to " & Format(Reynolds(Num_Alpha, 0), "0.00e+00")
                rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
                drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            ElseIf Form1.mnuWing.Checked = False Then
                intAirfoil3 = intAirfoil3 + 1
                strToPrint = "Reynolds Number: " & FormatNumber(Reynolds(0, Airfoil), 0)
                rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
                drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            End If

            ' Transition values below 1 and any nonzero roughness are joined into one line; each
            ' part appears only when its own condition holds.
            If Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1 Or Roughness <> 0 Then
                intAirfoil3 = intAirfoil3 + 1
                strToPrint = ""
                If Roughness <> 0 Then strToPrint = strToPrint & "Roughness factor: " & FormatNumber(Roughness, 2) & "  "
                If Lower_LaminarTurbulent_Transition < 1 Then strToPrint = strToPrint & "Lower transition: " & FormatNumber(Lower_LaminarTurbulent_Transition, 3) & " x/c  "
                If Upper_LaminarTurbulent_Transition < 1 Then strToPrint = strToPrint & "Upper transition: " & FormatNumber(Upper_LaminarTurbulent_Transition, 3) & " x/c"
                rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight

                drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
            End If
        End If

        'Print Mach Number
        If Form1.mnuKarmanTsien.Checked Then
            intAirfoil3 = intAirfoil3 + 1
            If Form1.mnuReynoldsNumber.Checked Then
                ' Free_Stream is divided by the square root of an expression that decreases
                ' linearly with MSL. This gives one value at row 0, or the range to row Num_Alpha
                ' when mnuReynoldsNumber is unchecked.
                strToPrint = "Mach Number: " & FormatNumber(Free_Stream(0, Airfoil) / ((2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5), 3)
            Else
                strToPrint = "Mach Number Range: " & FormatNumber(Free_Stream(0, Airfoil) / ((2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5), 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) / ((2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5), 3)
            End If
            rect.Y = (intAirfoil3 + 0.2) * myFont.GetHeight
            drawingBuffer.Graphics.DrawString(strToPrint, myFont, brush, rect, myFormat)
        End If

        ' The same three objects are disposed here and in the error handler, so both exits release
        ' them.
        brush.Dispose()
        myFont.Dispose()
        myFormat.Dispose()
        Exit Sub

myerrorhandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphAlpha subroutine." & ControlChars.CrLf & "Please report all errors to support@softwarevendor.example")
        brush.Dispose()
        myFont.Dispose()
        myFormat.Dispose()
        Exit Sub

    End Sub

End Class
