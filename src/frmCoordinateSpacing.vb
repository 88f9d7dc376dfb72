''' <summary>
''' Lets the user resample the current airfoil's coordinates to a new point count and preview the
''' result before accepting it. On load it fits a clamped spline through
''' Form1.Clamped_Spline_Coefficients. The spline gives chord-normalised y against an angle that
''' runs once round the section. Load then picks a preset count. Each preset handler, or the
''' doubling button, fills Add_New_X/Add_New_Y from Form1.Spline_Fit, and RedrawEverything shows the
''' points as red dots over the airfoil and copies the picture to the clipboard. The spline and
''' Spline_Count must be built before any resampling, so Load's call order matters. Stored foil data
''' changes only in UpdateCalcs_Click, which copies the new points and sets Recalculation_Flag;
''' Cancel clears that flag instead.
''' </summary>
Friend Class frmCoordinateSpacing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of knots held in Spline_X/Spline_Y; set by Calculate_Spline_Coefficients and passed
    ''' to every Spline_Fit call, so it describes the airfoil that was current when the form loaded.
    ''' </summary>
    Dim Spline_Count As Integer
    Dim Save_X_Data(250) As Double
    Dim Save_Y_Data(250) As Double

    Private Sub frmCoordinateSpacing_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler


        ' Offsets this form 20 units right of and below the main form's top-left corner.
        Me.Top = Form1.Top + 20
        Me.Left = Form1.Left + 20

        ' Initialize defaults
        NumberOfPoints.Text = "Initial number of coodinate points: " + FormatNumber(Foil_Data_Count(Airfoil), 0)
        ' The spline must exist before any preset handler runs, because every resampling path
        ' samples it through Spline_Fit; if the fit fails, the point count is zeroed and the form
        ' closes without resampling.
        Calculate_Spline_Coefficients()
        If ErrorFlag = True Then
            Foil_Data_Count(Airfoil) = 0
            Me.Close()
            Exit Sub
        End If
        ' Picks the smallest preset strictly above the current count: 60 points fail the 51 test
        ' and land on 73, and 181 or more get 241. The handler is called directly because it is
        ' wired to Click, not to a change of Checked.
        If Foil_Data_Count(Airfoil) < 51 Then
            FiftyOne.Checked = True
            FiftyOne_Checked(FiftyOne, New System.EventArgs())
        ElseIf Foil_Data_Count(Airfoil) < 73 Then
            SevetyThree.Checked = True
            SevetyThree_Checked(SevetyThree, New System.EventArgs())
        ElseIf Foil_Data_Count(Airfoil) < 91 Then
            NinetyOne.Checked = True
            NinetyOne_Checked(NinetyOne, New System.EventArgs())
        ElseIf Foil_Data_Count(Airfoil) < 121 Then
            OneTwentyOne.Checked = True
            OneTwentyOne_Checked(OneTwentyOne, New System.EventArgs())
        ElseIf Foil_Data_Count(Airfoil) < 181 Then
            OneEightOne.Checked = True
            OneEightOne_Checked(OneEightOne, New System.EventArgs())
        Else
            TwoFourOne.Checked = True
            TwoFourOne_Checked(TwoFourOne, New System.EventArgs())
        End If

        Exit Sub

ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.Calculate_Spline_Coefficients" )   '15

    End Sub
    Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click

        ' Shows the last preview in the main picture, read back from the clipboard where
        ' RedrawEverything left it.
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage ' Set image

        ' Opens the spacing help page from the Help folder under Current_Directory.
        ShellExecute(0, vbNullString, "HelpSpacing.htm", vbNullString, Current_Directory + "Help\", 1)
    End Sub

    Private Sub FiftyOne_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FiftyOne.Click
        On Error GoTo ErrorHandler


        ' Every preset handler sets the target count, resamples, then redraws; Calculate_Surface
        ' reads Add_New_Points, so the count must be set first.
        Add_New_Points = 51
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.FiftyOne_Checked" )   '16

    End Sub

    Private Sub SevetyThree_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SevetyThree.Click
        On Error GoTo ErrorHandler


        Add_New_Points = 73
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.SevetyThree_Checked" )   '17

    End Sub

    Private Sub NinetyOne_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NinetyOne.Click
        On Error GoTo ErrorHandler


        Add_New_Points = 91
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.NinetyOne_Checked" )   '18

    End Sub

    Private Sub OneTwentyOne_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OneTwentyOne.Click
        On Error GoTo ErrorHandler


        Add_New_Points = 121
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.OneTwentyOne_Checked" )   '19

    End Sub

    Private Sub OneEightOne_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OneEightOne.Click
        On Error GoTo ErrorHandler

        Add_New_Points = 181
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.OneEightOne_Checked" )   '20

    End Sub

    Private Sub TwoFourOne_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TwoFourOne.Click
        On Error GoTo ErrorHandler

        ' 241 is the largest preset; DoubleSurface_Click separately refuses any doubled count of
        ' 251 or more.
        Add_New_Points = 241
        Call Calculate_Surface()
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.TwoFourOne_Checked" )   '21

    End Sub

    ' Calculate_Spline_Coefficients =================================================================================================
    Private Sub Calculate_Spline_Coefficients()
        On Error GoTo ErrorHandler

        ' Cleared first so a flag left from an earlier call cannot make Load abort.
        ErrorFlag = False
        Spline_Count = 0
        ' Walks the stored points from last to first, so knots are built in reverse index order.
        For Count As Integer = Foil_Data_Count(Airfoil) To 1 Step -1

            Dim Spline_Theta As Double

            ' Maps x from the chord range -c/2..c/2 onto 0..1; any point outside that range yields
            ' no knot.
            Spline_Theta = 0.5 + Air_Foil_Data_X(Count, Airfoil) / Chord(Airfoil)
            If Spline_Theta < 0 Then GoTo Go_Around1
            If Spline_Theta > 1 Then GoTo Go_Around1

            ' On the x <= 0 half, a point whose x is within 0.25% of chord of the previous index's
            ' x is skipped, so near-duplicate x values there do not give knots at almost the same
            ' angle.
            If Math.Abs((Air_Foil_Data_X(Count, Airfoil) - Air_Foil_Data_X((Count - 1), Airfoil)) / Chord(Airfoil)) <= 0.0025 And Spline_Theta <= 0.5 Then GoTo Go_Around1

            Spline_Count = Spline_Count + 1
            ' Rescales to s = 2x/c in -1..1. The general branch computes atan(-s/sqrt(1-s²)) +
            ' π/2, which equals arccos(s). The end values are set exactly because the square root
            ' is zero there. Example: x = 0 gives s = 0 and angle π/2; x = c/2 gives 0; x = -c/2
            ' gives π.
            Spline_Theta = 2 * Spline_Theta - 1
            If Spline_Theta = 1 Then
                Spline_X(Spline_Count) = 0
            ElseIf Spline_Theta = -1 Then
                Spline_X(Spline_Count) = Pi
            Else
                Spline_X(Spline_Count) = (System.Math.Atan((-Spline_Theta) / System.Math.Sqrt(-Spline_Theta * Spline_Theta + 1)) + 2 * System.Math.Atan(1))
            End If

            ' When x at this index is less than at the index before, the angle is reflected to 2π
            ' − angle. That puts one side of the section on 0..π and the other on π..2π, so x = 0
            ' on the reflected side becomes 3π/2.
            If (Air_Foil_Data_X(Count, Airfoil) < Air_Foil_Data_X((Count - 1), Airfoil)) Then Spline_X(Spline_Count) = 2 * Pi - Spline_X(Spline_Count)
            ' Knot values are y divided by chord, so callers multiply Spline_Fit results by Chord
            ' to get back to real units.
            Spline_Y(Spline_Count) = Air_Foil_Data_Y(Count, Airfoil) / Chord(Airfoil)

Go_Around1:
            '
        Next Count

        ' Closes the loop: if the last knot's y differs from the first stored point's y, that
        ' point is appended at angle 2π.
        If (Spline_Y(Spline_Count) <> Air_Foil_Data_Y(1, Airfoil) / Chord(Airfoil)) Then
            Spline_Count = Spline_Count + 1
            Spline_Y(Spline_Count) = (Air_Foil_Data_Y(1, Airfoil) / Chord(Airfoil))
            Spline_X(Spline_Count) = 2 * Pi
        End If
        ' A final knot left at angle 0 is moved to 2π so the knot angles end at the top of the
        ' period.
        If Spline_X(Spline_Count) = 0 Then Spline_X(Spline_Count) = 2 * Pi ' set last point at left of foil equal to first point


        Dim y1 As Double, y2 As Double
        ' End slopes for the clamped spline are one-sided finite differences over the first two
        ' and last two knots.
        y1 = ((Spline_Y(2) - Spline_Y(1)) / (Spline_X(2) - Spline_X(1))) ' slope of line between first and second data points
        y2 = ((Spline_Y(Spline_Count) - Spline_Y(Spline_Count - 1)) / (Spline_X(Spline_Count) - Spline_X(Spline_Count - 1))) ' slope of line between second to last and last point

        ' calculate the spline coefficients
        Call Form1.Clamped_Spline_Coefficients(Spline_Count, y1, y2)
        ' A failed fit is reported here; Load then sees ErrorFlag still set and closes the form.
        If ErrorFlag = True Then
            MsgBox("There is an error in the calculation of spline coefficients." + vbCrLf + "Execution terminating.")
            Exit Sub
        End If

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.Calculate_Spline_Coefficients" )   '22
    End Sub

    ' Calculate_Surface =============================================================================================================
    ' Sub to recalculate the surface data points
    Private Sub Calculate_Surface()
        On Error GoTo ErrorHandler

        Dim delta_theta, theta As Double, dummy_i As Integer

        '=========================================================
        ' Calculate coordinate headings
        '

        Scale_Factor = CInt(0.95 * Form1.Big_Picture.Width) ' scale factor for screen size
        ' Scale and centre are recomputed from the current picture size; RedrawEverything repeats
        ' the same calculation.
        Center_X = CInt(Form1.Big_Picture.Width / 2)
        Center_Y = CInt(Form1.Big_Picture.Height * Center_Y_Velocity)

        ' project final coordinates onto give number of surfaces

        Add_New_X(1) = Air_Foil_Data_X(1, Airfoil) : Add_New_Y(1) = Air_Foil_Data_Y(1, Airfoil)
        ' The first and last new points are copied from the original end points, so the resampled
        ' outline keeps its exact ends and only indices 2..N-1 are generated.
        Add_New_X(Add_New_Points) = Air_Foil_Data_X(Foil_Data_Count(Airfoil), Airfoil) : Add_New_Y(Add_New_Points) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil)
        ' Interior points step theta by Degree*360/(N-1), with theta rising as the index falls
        ' from N-1 to 2. x is c·cos(theta)/2 (the expression below simplifies to that), giving
        ' cosine spacing in x, and y is the spline value at the same theta.
        delta_theta = Degree * 360 / (Add_New_Points - 1)
        theta = 0
        For dummy_i = (Add_New_Points - 1) To 2 Step -1
            theta = theta + delta_theta
            Add_New_X(dummy_i) = Chord(Airfoil) * (0.5 * (1 + System.Math.Cos(theta)) - 0.5) : Add_New_Y(dummy_i) = Form1.Spline_Fit(Spline_Count, theta) * Chord(Airfoil)
        Next dummy_i

        ' set last point at left of foil equal to first point
        For dummy_i = Add_New_Points To 1 Step -1
            ' Scans down from the last index for the first point left of -0.2 chord. Exit For
            ' leaves dummy_i on that index, or at 0 if none is found.
            If Add_New_X(dummy_i) < -0.2 * Chord(Airfoil) Then Exit For
        Next dummy_i
        Dim last_point As Integer, delta_x As Double
        Dim Theta_Spline As Double
        ' Indices last_point+1..N-1 are respaced evenly in x between Add_New_X(last_point) and the
        ' fixed end point. Example: N = 51 and last_point = 40 give delta_x = (x51 − x40)/11 and
        ' x50 = x51 − delta_x.
        last_point = dummy_i + 1
        delta_x = (Add_New_X(Add_New_Points) - Add_New_X(last_point)) / (Add_New_Points - last_point)
        For dummy_i = (Add_New_Points - 1) To (last_point + 1) Step -1
            Add_New_X(dummy_i) = Add_New_X(dummy_i + 1) - delta_x
            ' y comes from the spline at arccos(2x/c), clamped to 0 or π at the ends and not
            ' reflected, so this run samples the 0..π side.
            Theta_Spline = 0.5 + Add_New_X(dummy_i) / Chord(Airfoil)
            Theta_Spline = 2 * Theta_Spline - 1
            If Theta_Spline >= 1 Then
                theta = 0
            ElseIf Theta_Spline <= -1 Then
                theta = Pi
            Else
                theta = (System.Math.Atan((-Theta_Spline) / System.Math.Sqrt(-Theta_Spline * Theta_Spline + 1)) + 2 * System.Math.Atan(1))
            End If
            Add_New_Y(dummy_i) = Form1.Spline_Fit(Spline_Count, theta) * Chord(Airfoil)
        Next dummy_i

        ' set first point at right (trailing edge) of foil equal to last point
        For dummy_i = 1 To Add_New_Points Step 1
            ' Same scan from the front; last_point becomes the index before the first point left
            ' of -0.2 chord, or N if there is none.
            If Add_New_X(dummy_i) < -0.2 * Chord(Airfoil) Then Exit For
        Next dummy_i
        last_point = dummy_i - 1 ' number of points on top of airfoil
        ' Indices 2..last_point−1 are spaced evenly in x, stepping down from the first point.
        ' Their angles are reflected to 2π − θ, so they sample the π..2π side. Points left of -0.2
        ' chord keep their cosine spacing from the first pass.
        delta_x = (Add_New_X(1) - Add_New_X(last_point)) / (last_point - 1)
        For dummy_i = 2 To (last_point - 1) Step 1
            Add_New_X(dummy_i) = Add_New_X(dummy_i - 1) - delta_x
            Theta_Spline = 0.5 + Add_New_X(dummy_i) / Chord(Airfoil)
            Theta_Spline = 2 * Theta_Spline - 1
            If Theta_Spline >= 1 Then
                theta = 0
            ElseIf Theta_Spline <= -1 Then
                theta = Pi
            Else
                theta = (System.Math.Atan((-Theta_Spline) / System.Math.Sqrt(-Theta_Spline * Theta_Spline + 1)) + 2 * System.Math.Atan(1))
            End If
            theta = 2 * Pi - theta
            Add_New_Y(dummy_i) = Form1.Spline_Fit(Spline_Count, theta) * Chord(Airfoil)
        Next dummy_i

        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.Calculate_Surface" )   '23

    End Sub

    Private Sub DoubleSurface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DoubleSurface.Click
        On Error GoTo ErrorHandler

        ' Does nothing if the doubled count 2n−1 would reach 251.
        If 2 * Foil_Data_Count(Airfoil) - 1 >= 251 Then Exit Sub
        ' Clears every preset because the new count need not match any of them.
        FiftyOne.Checked = False
        SevetyThree.Checked = False
        NinetyOne.Checked = False
        OneTwentyOne.Checked = False
        OneEightOne.Checked = False
        TwoFourOne.Checked = False

        ' Each original point goes to an odd index, with a spline-sampled midpoint between each
        ' neighbouring pair. Example: n = 3 gives N = 5 with originals at 1, 3 and 5. The loop
        ' fills indices 4 and 3, and index 2 is done after it.
        Add_New_Points = 2 * Foil_Data_Count(Airfoil) - 1
        Add_New_X(1) = Air_Foil_Data_X(1, Airfoil) : Add_New_Y(1) = Air_Foil_Data_Y(1, Airfoil)
        Add_New_X(Add_New_Points) = Air_Foil_Data_X(Foil_Data_Count(Airfoil), Airfoil) : Add_New_Y(Add_New_Points) = Air_Foil_Data_Y(Foil_Data_Count(Airfoil), Airfoil)
        Dim theta As Double
        Dim TempCounter As Integer
        Dim Theta_Spline As Double
        TempCounter = Add_New_Points - 1
        For dummy_i As Integer = (Foil_Data_Count(Airfoil) - 1) To 2 Step -1
            Add_New_X(TempCounter) = (Air_Foil_Data_X(dummy_i, Airfoil) + Air_Foil_Data_X((dummy_i + 1), Airfoil)) / 2
            Theta_Spline = 0.5 + Add_New_X(TempCounter) / Chord(Airfoil)
            Theta_Spline = 2 * Theta_Spline - 1
            If Theta_Spline >= 1 Then
                theta = 0
            ElseIf Theta_Spline <= -1 Then
                theta = Pi
            Else
                theta = (System.Math.Atan((-Theta_Spline) / System.Math.Sqrt(-Theta_Spline * Theta_Spline + 1)) + 2 * System.Math.Atan(1))
            End If
            ' Reflected when x drops from point i to point i+1, the same test the spline build
            ' used to choose the π..2π side.
            If Add_New_X(TempCounter) > Air_Foil_Data_X((dummy_i + 1), Airfoil) Then theta = 2 * Pi - theta
            Add_New_Y(TempCounter) = Form1.Spline_Fit(Spline_Count, theta) * Chord(Airfoil)
            TempCounter = TempCounter - 1
            Add_New_X(TempCounter) = Air_Foil_Data_X(dummy_i, Airfoil) : Add_New_Y(TempCounter) = Air_Foil_Data_Y(dummy_i, Airfoil) : TempCounter = TempCounter - 1
        Next dummy_i

        ' The midpoint of points 1 and 2 is computed outside the loop and always takes the
        ' reflected angle 2π − θ.
        Add_New_X(2) = (Air_Foil_Data_X(1, Airfoil) + Air_Foil_Data_X(2, Airfoil)) / 2
        Theta_Spline = 0.5 + Add_New_X(2) / Chord(Airfoil)
        Theta_Spline = 2 * Theta_Spline - 1
        If Theta_Spline >= 1 Then
            theta = 0
        ElseIf Theta_Spline <= -1 Then
            theta = Pi
        Else
            theta = (System.Math.Atan((-Theta_Spline) / System.Math.Sqrt(-Theta_Spline * Theta_Spline + 1)) + 2 * System.Math.Atan(1))
        End If
        theta = 2 * Pi - theta
        Add_New_Y(2) = Form1.Spline_Fit(Spline_Count, theta) * Chord(Airfoil)
        Call RedrawEverything()

        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.DoubleSurface_Click" )   '24
    End Sub

    ' RedrawEverything ==============================================================================================================
    Private Sub RedrawEverything()

        ' Drawing goes into an off-screen buffer sized to the picture box, cleared to white, and
        ' is painted in one step so the preview does not flicker.
        Dim Dark_Brush As New System.Drawing.SolidBrush(Color.White)
        Dim targetGraphics As Graphics = Form1.Big_Picture.CreateGraphics
        Dim buffer As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(targetGraphics, Form1.Big_Picture.DisplayRectangle)
        buffer.Graphics.FillRectangle(Dark_Brush, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))

        ' Scale is 95% of the picture width, with the origin at half the width and at
        ' Center_Y_Velocity times the height.
        Scale_Factor = CInt(0.95 * Form1.Big_Picture.Width) ' scale factor for screen size
        Center_X = CInt(Form1.Big_Picture.Width / 2)
        Center_Y = CInt(Form1.Big_Picture.Height * Center_Y_Velocity)

        ' The airfoil outline is drawn first so the red coordinate dots sit on top of it.
        Form1.Airfoil_Draw(0, buffer) ' Draw the airfoil

        ' Now draw each of the coordinates
        For I As Integer = 1 To Add_New_Points
            CoordinateDraw(Add_New_X(I), Add_New_Y(I), 255, 0, 0, buffer)
        Next

        Using renderGraphics As Graphics = Form1.Big_Picture.CreateGraphics
            buffer.Render(renderGraphics)
        End Using

        Dim bm As System.Drawing.Bitmap
        ' The same buffer is rendered into a bitmap 10 pixels smaller each way and placed on the
        ' clipboard, where mnuHelp_Click reads it back.
        bm = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
        My.Computer.Clipboard.Clear()

        Using g As Graphics = Graphics.FromImage(bm)
            buffer.Render(g)
            My.Computer.Clipboard.SetImage(bm)
        End Using ' Disposes g


        ' Releases the bitmap, buffer, graphics and brush created in this call.
        bm.Dispose()
        buffer.Dispose()
        targetGraphics.Dispose()
        Dark_Brush.Dispose()

    End Sub

    ' CoordinateDraw ===============================================================================================================
    ' Sub to draw smaller circles to represent surface coordinates
    Private Sub CoordinateDraw(ByRef X_Point As Double, ByRef Y_Point As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer, ByRef drawingBuffer As BufferedGraphics)

        ' Draws one point as a small filled circle centred on it, in the given colour.
        Dim color_brush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, Red, Green, Blue))

        On Error GoTo Error_Handler

        ' An Airfoil index past the third slot skips drawing; the label below still disposes the brush.
        If Airfoil > 2 Then GoTo Error_Handler

        Dim sx As Integer
        Dim sy As Integer
        ' Screen y is negated because pixel rows grow downward. Example: a 400-pixel-wide box
        ' gives Scale_Factor 380 and Center_X 200, so x = c/2 lands at pixel 390.
        sx = CInt(X_Point / Chord(Airfoil) * Scale_Factor + Center_X)
        sy = CInt(-(Y_Point / Chord(Airfoil)) * Scale_Factor + Center_Y)

        drawingBuffer.Graphics.FillEllipse(color_brush, New Rectangle(sx - Circle_Screen_Small / 2, sy - Circle_Screen_Small / 2, Circle_Screen_Small, Circle_Screen_Small))

' A normal draw also falls through to this label, so the brush is disposed on every path.
Error_Handler:
        color_brush.Dispose()

    End Sub
    ' UpdateCalcs_Click ==============================================================================================================
    Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        On Error GoTo ErrorHandler

        ' Commits the preview: the new count and every new point replace the stored data for the
        ' current airfoil, and Recalculation_Flag is set before closing.
        Foil_Data_Count(Airfoil) = Add_New_Points
        For dummy_i As Integer = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(dummy_i, Airfoil) = Add_New_X(dummy_i)
            Air_Foil_Data_Y(dummy_i, Airfoil) = Add_New_Y(dummy_i)
        Next dummy_i
        Recalculation_Flag = True
        Call Me.Close()
        Exit Sub
ErrorHandler:
        Call Form1.SaveAllParametersOnError("frmCoordinateSpacing.UpdateCalcs_Click" )   '25
    End Sub
    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
        ' Leaves the stored coordinates unchanged, clears the flag and blanks the display before
        ' closing.
        Recalculation_Flag = False
        Call BlankDisplay()
        Call Me.Close()
    End Sub

End Class
