' Edits the planform and operating values of a three-section wing (root index 0, middle index 1,
' tip index 2) and draws the three airfoil outlines on Form1.Big_Picture. Load keeps copies of
' every shared value that Cancel restores. It then converts each airfoil's coordinates to
' chord-relative form and fills missing sections from the ones supplied. Each slider or click
' handler writes one shared value and shows it in several units; most of them then call
' Draw_Airfoils, which first runs Calculate_MAC to rebuild index 1 from the root and tip.
' UpdateCalcs converts the coordinates back to absolute form and closes the form, while Cancel
' writes the saved copies back. With two input airfoils, Calculate_Spline_Coefficients must run
' before Calculate_Surface, which fills Temp_Airfoil_Y for Calculate_MAC.
Option Strict Off
Option Explicit On
Friend Class frmWing
#Disable Warning IDE0025 ' Use block body for property
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set by Load to 1, 2 or 3 according to how many airfoils carry data. Calculate_MAC picks its
	''' blending branch from it, and the two-airfoil case drops to 1 when root and tip share every X
	''' value.
	''' </summary>
	Dim Original_Number_Of_Airfoils As Integer
	''' <summary>
	''' Tip Y values resampled at the root's X positions by Calculate_Surface, indexed 1 to
	''' Foil_Data_Count(1) like the airfoil arrays; only the two-airfoil branch of Calculate_MAC
	''' reads them.
	''' </summary>
	Dim Temp_Airfoil_Y(251) As Double
    ''' <summary>
    ''' Number of points placed in Spline_X and Spline_Y by Calculate_Spline_Coefficients;
    ''' Calculate_Surface passes the same count to Form1.Spline_Fit, so the two must run in that
    ''' order.
    ''' </summary>
    Dim Spline_Count As Integer
    'These "SAVE" variables are used to store the original values for the main program. We need to change them
    'in this routine. If a Cancel is invoked, these are used to restore the original values.
    Dim Num_Airfoil_Save As Integer
    ''' <summary>
    ''' Rho and Viscosity are saved alongside MSL because every altitude handler recomputes all
    ''' three together.
    ''' </summary>
    Dim MSL_Save, Rho_Save, Viscosity_Save As Double
    Dim WingSpan_Save As Double
    Dim GrossWeight_Save As Double
    Dim MaxSpeed_Save As Double
    ''' <summary>
    ''' Per-section copies; only indices 0 to 2 are written, and for the airfoil arrays only entries
    ''' 1 to Foil_Data_Count of each section.
    ''' </summary>
    Dim Chord_Save(3) As Double
    Dim Foil_Data_Count_Save(3) As Integer
    Dim Header_Save(3) As String
    Dim Air_Foil_Data_X_Save(251, 3) As Double
    Dim Air_Foil_Data_Y_Save(251, 3) As Double
    Dim Washout_Save(3) As Double
    ''' <summary>
    ''' Recalculation_Flag as it stood when the form opened; Cancel consults it before forcing the
    ''' flag False.
    ''' </summary>
    Dim InitialRecalculation_Flag As Boolean

    Public Sub mnuHelp_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles mnuHelp.Click
        ' Draw_Airfoils leaves its last render on the clipboard, so this makes that drawing the
        ' picture box's Image and keeps it in the picture once the direct drawing is painted over.
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage

        ' Opens HelpWing.htm through the shell with Current_Directory plus Help\ as the working
        ' directory, so the page is found in that folder.
        ShellExecute(0, vbNullString, "HelpWing.htm", vbNullString, Current_Directory & "Help\", vbNormalFocus)

    End Sub
    ''' <summary>
    ''' Snapshots the shared values, then normalizes the airfoils and completes the three sections
    ''' before showing the bars. Any run-time error jumps to the empty handler at the end, so the
    ''' remaining steps are skipped without a message.
    ''' </summary>
    Private Sub frmWing_Load(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles MyBase.Load
        Dim I, J As Integer
        On Error GoTo Error_Handler
        ' These saves must happen before anything below alters the shared values, since Cancel
        ' restores exactly these copies.
        InitialRecalculation_Flag = Recalculation_Flag
        Num_Airfoil_Save = Num_Airfoil
        MSL_Save = MSL : Rho_Save = Rho : Viscosity_Save = Viscosity
        WingSpan_Save = WingSpan
        GrossWeight_Save = GrossWeight
        MaxSpeed_Save = MaxSpeed
        Call BlankDisplay()
        ' Only entries 1 to Foil_Data_Count(J) are copied; Cancel restores the same range using
        ' the saved counts.
        For J = 0 To 2
            Chord_Save(J) = Chord(J)
            Header_Save(J) = Header(J)
            Washout_Save(J) = Washout(J)
            Foil_Data_Count_Save(J) = Foil_Data_Count(J)
            For I = 1 To Foil_Data_Count(J)
                Air_Foil_Data_X_Save(I, J) = Air_Foil_Data_X(I, J)
                Air_Foil_Data_Y_Save(I, J) = Air_Foil_Data_Y(I, J)
            Next
        Next
        ' Opens this form 20 units right of and below Form1's corner.
        Me.Top = Form1.Top + 20
        Me.Left = Form1.Left + 20
        ' One root chord maps to 95% of the picture width. On an 800 by 400 picture that is 760
        ' pixels, centred at X 400, with the baseline 7/8 of the way down at Y 350.
        Scale_Factor = 0.95 * CDbl(Form1.Big_Picture.Width)
        Center_X = CInt(Form1.Big_Picture.Width / 2)
        Center_Y = CInt(7 * Form1.Big_Picture.Height / 8)
        ' The form always works with three sections; for one or two inputs, index 1 is rebuilt by
        ' Calculate_MAC.
        Num_Airfoil = 3

        'Check for the case of there being only one airfoil input, so data in 0 = 1 = 2
        If Foil_Data_Count(1) = 0 Then
            ' With no data for index 1, only the root exists. It is normalized and then copied,
            ' chord and name included, to indices 1 and 2, so root and tip start out identical.
            Original_Number_Of_Airfoils = 1
            MsgBox("Data is available for only one airfoil" & vbCrLf & Header(0) & " is being used for all.")
            For I = 1 To Foil_Data_Count(0)
                ' Chord-relative form: X becomes 0.5 + X/Chord and Y becomes Y/Chord. For example,
                ' with Chord 2 ft, X -1 ft gives 0 and X 1 ft gives 1. UpdateCalcs undoes this
                ' with (X - 0.5) * Chord.
                Air_Foil_Data_X(I, 0) = 0.5 + Air_Foil_Data_X(I, 0) / Chord(0)
                Air_Foil_Data_Y(I, 0) = Air_Foil_Data_Y(I, 0) / Chord(0)
            Next
            For J = 1 To 2
                Foil_Data_Count(J) = Foil_Data_Count(0)
                Chord(J) = Chord(0)
                Header(J) = Header(0)
                For I = 1 To Foil_Data_Count(0)
                    Air_Foil_Data_X(I, J) = Air_Foil_Data_X(I, 0)
                    Air_Foil_Data_Y(I, J) = Air_Foil_Data_Y(I, 0)
                Next
            Next
            ' Jumps past the checks below. Foil_Data_Count(2) is now set, so falling through would
            ' reach the three-airfoil branch and normalize the copies a second time.
            GoTo Updates
        End If

        'Check for the case of there being only two airfoils input.
        If Foil_Data_Count(2) = 0 Then
            ' Two inputs: after both are normalized, the second one supplied is moved into index 2
            ' as the tip, and index 1 is later rebuilt as a blend.
            Original_Number_Of_Airfoils = 2
            For J = 0 To 1
                For I = 1 To Foil_Data_Count(J)
                    Air_Foil_Data_X(I, J) = 0.5 + Air_Foil_Data_X(I, J) / Chord(J)
                    Air_Foil_Data_Y(I, J) = Air_Foil_Data_Y(I, J) / Chord(J)
                Next
            Next
            Foil_Data_Count(2) = Foil_Data_Count(1)
            Header(2) = Header(1)
            Chord(2) = Chord(1)
            For I = 1 To Foil_Data_Count(2)
                Air_Foil_Data_X(I, 2) = Air_Foil_Data_X(I, 1) 'Set the tip airfoil equal to the MAC.
                Air_Foil_Data_Y(I, 2) = Air_Foil_Data_Y(I, 1) 'Set the tip airfoil equal to the MAC.
            Next
            ' The middle section is named by joining the root and tip names with &.
            Header(1) = Header(0) & "&" & Header(2)
            'Now, if the root and tips are the same, they may be combined with a simple averaging.
            If Foil_Data_Count(0) = Foil_Data_Count(2) Then
                ' Walks the points while root and tip X values match. Ending with I =
                ' Foil_Data_Count(0) + 1 means every X matched, so a point-by-point blend works
                ' without a spline.
                I = 1
                Do While Air_Foil_Data_X(I, 0) = Air_Foil_Data_X(I, 2) And I < Foil_Data_Count(0) + 1
                    I = I + 1
                Loop
                ' With matching spacing, Calculate_MAC's single-airfoil branch blends root and tip
                ' directly, so Load ends here right after Update_Bars.
                If I = Foil_Data_Count(0) + 1 Then
                    Foil_Data_Count(1) = Foil_Data_Count(0)
                    Original_Number_Of_Airfoils = 1
                    MsgBox("Data is available for two airfoils" & vbCrLf & Header(0) & "  is being used for the root and" & vbCrLf & Header(2) & "  is being used for the tip." & vbCrLf & vbCrLf & "The MAC airfoil is a linear interpolation of the root and tip.")
                    Call Update_Bars()
                    Exit Sub
                End If
            End If
            ' Index 1 takes the root's point count because it is rebuilt on the root's X
            ' positions. This must precede Calculate_Surface, whose loop bound is
            ' Foil_Data_Count(1).
            Foil_Data_Count(1) = Foil_Data_Count(0)
            ' Fits a spline to the tip, then samples it at the root X positions into
            ' Temp_Airfoil_Y; the order is required.
            Call Calculate_Spline_Coefficients()
            Call Calculate_Surface()
            MsgBox("Data is available for two airfoils" & vbCrLf & Header(0) & "  is being used for the root and" & vbCrLf & Header(2) & "  is being used for the tip." & vbCrLf & vbCrLf & "The MAC airfoil is a linear interpolation of the root and tip" & vbCrLf & "using a spline fit due to differences in the coordinate spacing.")
        Else
            ' All three sections supplied: each is only normalized. Calculate_MAC later leaves
            ' index 1's shape as given but still recomputes its chord and washout.
            Original_Number_Of_Airfoils = 3
            MsgBox("Data is available for three airfoils" & vbCrLf & Header(0) & "  is being used for the root," & vbCrLf & Header(1) & "  is being used for the MAC, and" & vbCrLf & Header(2) & "  is being used for the tip.")
            For J = 0 To 2
                For I = 1 To Foil_Data_Count(J)
                    Air_Foil_Data_X(I, J) = 0.5 + Air_Foil_Data_X(I, J) / Chord(J)
                    Air_Foil_Data_Y(I, J) = Air_Foil_Data_Y(I, J) / Chord(J)
                Next
            Next
        End If
Updates:
        ' The one-airfoil jump and the normal flow both end here; Update_Bars also triggers the
        ' first drawing.
        Call Update_Bars()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Pushes every shared value into its labels and bar positions, then draws. Each bar stores a
    ''' scaled integer, and the matching Scroll handler divides that same scaling back out.
    ''' </summary>
    Private Sub Update_Bars()
        On Error GoTo Error_Handler
        Gross_Weight.Text = FormatNumber(GrossWeight, 0) & " lb"
        Gross_WeightKG.Text = FormatNumber(0.45359237 * GrossWeight, 0) & " kg"
        ' The weight bar runs inverted: 2000 lb sets 8000, and Gross_Weight_Bar_Change recovers
        ' 10000 minus the value.
        Gross_Weight_Bar.Value = CInt(10000 - GrossWeight)

        Wing_Span.Text = FormatNumber(WingSpan, 2) & " ft"
        Wing_SpanMetre.Text = FormatNumber(0.3048 * WingSpan, 3) & " m"
        ' The span bar holds hundredths of a foot: 12.5 ft sets 1250.
        Wing_Span_Bar.Value = CInt(100 * WingSpan)

        Max_Speed_FPS.Text = FormatNumber(MaxSpeed, 0) & " ft/sec"
        Max_Speed_MPS.Text = FormatNumber(0.3048 * MaxSpeed, 0) & " m/sec"
        Max_Speed_MPH.Text = FormatNumber(MaxSpeed * 3600 / 5280, 0) & " mph"
        ' The speed bar holds tenths of mph: 100 ft/sec is 68.18 mph, which sets 682.
        Max_Speed_Bar.Value = CInt(10 * MaxSpeed * 3600 / 5280)

        Root_Name.Text = "Root: " & Header(0)
        Tip_Name.Text = "Tip: " & Header(2)

        Altitude.Text = FormatNumber(MSL, 0) & " ft"
        AltitudeMetre.Text = FormatNumber(0.3048 * MSL, 0) & " m"
        ' The altitude bar is inverted: 5000 ft sets 27000.
        Altitude_Bar.Value = CInt(32000 - MSL)

        Airfoil_Root_Chord.Text = FormatNumber(Chord(0), 2) & " ft"
        Root_Inches.Text = FormatNumber(Chord(0) * 12, 2) & " inches"
        Root_Metre.Text = FormatNumber(Chord(0) * 0.3048, 3) & " m"
        ' Chord bars hold hundredths of an inch: 1.5 ft is 18 inches, which sets 1800.
        Root_Chord_Length_Bar.Value = CInt(Chord(0) * 1200)

        Airfoil_Tip_Chord.Text = FormatNumber(Chord(2), 2) & " ft"
        Tip_Inches.Text = FormatNumber(Chord(2) * 12, 2) & " inches"
        Tip_Metre.Text = FormatNumber(Chord(2) * 0.3048, 3) & " m"
        Tip_Chord_Length_Bar.Value = CInt(Chord(2) * 1200)

        ' Washout(2) is stored including the root angle, so the displayed washout is tip minus
        ' root. The bar adds 1000 so negative washout stays positive: -2 degrees sets 800.
        Washout_Degrees.Text = FormatNumber((Washout(2) - Washout(0)) / Degree, 2)
        Washout_Bar.Value = CInt(1000 + 100 * (Washout(2) - Washout(0)) / Degree)
        Incidence_Degrees.Text = FormatNumber(-Washout(0) / Degree, 2)
        ' The incidence text shows -Washout(0) while the bar adds +Washout(0). A Washout(0) of 2
        ' degrees therefore shows -2.00 and sets the bar to 1200, matching Incidence_Bar_Change.
        Incidence_Bar.Value = CInt(1000 + 100 * Washout(0) / Degree)

        Call Draw_Airfoils()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Rebuilds section 1 from the root and tip each time Draw_Airfoils runs, and refreshes the
    ''' area and aspect labels from the current span and chords.
    ''' </summary>
    Private Sub Calculate_MAC()
        Dim I As Integer
        Dim X As Double
        On Error GoTo Error_Handler
        ' Chord(1) = 2/3 * (c0 + c2 - c0*c2/(c0 + c2)). With a 2 ft root and a 1 ft tip: 2 * (3 -
        ' 2/3) / 3 = 1.556 ft.
        Chord(1) = 2 * (Chord(0) + Chord(2) - Chord(0) * Chord(2) / (Chord(0) + Chord(2))) / 3
        ' X is the spanwise distance from the root to section 1. With a 10 ft span and the chords
        ' above: 5 * (2 + 2) / (3 * 3) = 2.222 ft, which is 0.444 of the half span.
        X = WingSpan / 2 * (Chord(0) + 2 * Chord(2)) / (3 * (Chord(0) + Chord(2)))
        ' Section 1's angle is the root angle plus the tip's extra angle, scaled by that fraction
        ' and by Chord(2)/Chord(1). For the example chords that is 0.444 * 1 / 1.556 = 0.286 of
        ' the difference; the shape blends below use the same factor.
        Washout(1) = (Washout(2) - Washout(0)) * X / (WingSpan / 2) * Chord(2) / Chord(1)
        Washout(1) = Washout(1) + Washout(0)
        ' One-airfoil case, which includes two airfoils with matching X: every point's X and Y
        ' move from the root toward the tip by that same factor.
        If Original_Number_Of_Airfoils = 1 Then
            For I = 1 To Foil_Data_Count(0)
                Air_Foil_Data_X(I, 1) = Air_Foil_Data_X(I, 0) - (Air_Foil_Data_X(I, 0) - Air_Foil_Data_X(I, 2)) * X / (WingSpan / 2) * Chord(2) / Chord(1)
                Air_Foil_Data_Y(I, 1) = Air_Foil_Data_Y(I, 0) - (Air_Foil_Data_Y(I, 0) - Air_Foil_Data_Y(I, 2)) * X / (WingSpan / 2) * Chord(2) / Chord(1)
            Next
        End If
        ' Two-airfoil case: X stays at the root's positions and Y blends from the root toward the
        ' resampled tip in Temp_Airfoil_Y, which Calculate_Surface must already have filled.
        If Original_Number_Of_Airfoils = 2 Then
            For I = 1 To Foil_Data_Count(1)
                Air_Foil_Data_X(I, 1) = Air_Foil_Data_X(I, 0)
                Air_Foil_Data_Y(I, 1) = Air_Foil_Data_Y(I, 0) - (Air_Foil_Data_Y(I, 0) - Temp_Airfoil_Y(I)) * X / (WingSpan / 2) * Chord(2) / Chord(1)
            Next
        End If
        ' Area uses the mean of root and tip chords. A 10 ft span with 2 ft and 1 ft chords gives
        ' 15.0 ft^2 and an aspect ratio of 10 / 1.5 = 6.7.
        Area_Label.Text = FormatNumber(WingSpan * (Chord(0) + Chord(2)) / 2, 1) & " ft^2"
        Area_LabelMetre.Text = FormatNumber(0.3048 * WingSpan * 0.3048 * (Chord(0) + Chord(2)) / 2, 1) & " m^2"
        Aspect_Label.Text = "Aspect Ratio: " & FormatNumber(WingSpan / ((Chord(0) + Chord(2)) / 2), 1)
Error_Handler:

    End Sub
    ''' <summary>
    ''' Scrolling sets MSL and recomputes Rho and Viscosity but does not redraw, since the drawing
    ''' uses none of them.
    ''' </summary>
    Private Sub Altitude_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Altitude_Bar.Scroll
        On Error GoTo Error_Handler

        Altitude.Text = FormatNumber(32000 - EventArgs.NewValue, 0) & " ft"
        AltitudeMetre.Text = FormatNumber(0.3048 * (32000 - EventArgs.NewValue), 0) & " m"
        MSL = 32000 - EventArgs.NewValue
        ' At MSL 0 this gives Rho = 0.00237689, and Rho falls as MSL rises. The same three lines
        ' appear in both altitude click handlers, so a change here must be repeated there.
        Rho = (1 - 6.875347E-06 * MSL) ^ 4.2561 * 0.00237689
        Dim TempF As Double
        ' TempF falls linearly: 59 at 0 ft and about -55.1 at 32000 ft; Viscosity is then computed
        ' from TempF.
        TempF = 59 - 0.00356616 * MSL
        Viscosity = 3.1700000000000004E-11 * (TempF + 459.7) ^ 1.5 * 734.7 / (TempF + 675)
Error_Handler:

    End Sub
    Private Sub Altitude_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Altitude.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        ' With Option Strict Off, the reply converts to Double. Text that is not a number raises
        ' an error, which lands on the handler and leaves everything unchanged.
        Temp = InputBox("Altitude (feet)")
        ' These limits keep the inverted bar value, 32000 - Temp, between 0 and 32000.
        If Temp >= 0 And Temp <= 32000 Then
            MSL = Temp
            Altitude_Bar.Value = CInt(32000 - Temp)
            Altitude.Text = FormatNumber(Temp, 0) & " ft"
            AltitudeMetre.Text = FormatNumber(0.3048 * Temp, 0) & " m"
            Rho = (1 - 6.875347E-06 * MSL) ^ 4.2561 * 0.00237689
            Dim TempF As Double
            TempF = 59 - 0.00356616 * MSL
            Viscosity = 3.1700000000000004E-11 * (TempF + 459.7) ^ 1.5 * 734.7 / (TempF + 675)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0 and 32000 feet.")
        End If
Error_Handler:

    End Sub
    Private Sub AltitudeMetre_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles AltitudeMetre.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Altitude (m)")
        ' The metre limits are the foot limits times 0.3048 (up to 9753.6 m); the value is stored
        ' in feet.
        If Temp >= 0 And Temp <= 32000 * 0.3048 Then
            MSL = Temp / 0.3048
            Altitude_Bar.Value = CInt(32000 - (Temp / 0.3048))
            Altitude.Text = FormatNumber(Temp / 0.3048, 0) & " ft"
            AltitudeMetre.Text = FormatNumber(Temp, 0) & " m"
            Rho = (1 - 6.875347E-06 * MSL) ^ 4.2561 * 0.00237689
            Dim TempF As Double
            TempF = 59 - 0.00356616 * MSL
            Viscosity = 3.1700000000000004E-11 * (TempF + 459.7) ^ 1.5 * 734.7 / (TempF + 675)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0 and 9753 m.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' The root may not be shorter than the tip. A root moved below the tip drags the tip bar, its
    ''' labels and Chord(2) down to the same value before the root itself is set.
    ''' </summary>
    Private Sub Root_Chord_Length_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Root_Chord_Length_Bar.Scroll
        On Error GoTo Error_Handler
        If EventArgs.NewValue < Tip_Chord_Length_Bar.Value Then
            Tip_Chord_Length_Bar.Value = EventArgs.NewValue
            Tip_Inches.Text = FormatNumber(EventArgs.NewValue / 100, 2) & " inches"
            Airfoil_Tip_Chord.Text = FormatNumber(EventArgs.NewValue / 1200, 2) & " ft"
            Tip_Metre.Text = FormatNumber((0.3048 * EventArgs.NewValue / 1200), 3) & " m"
            Chord(2) = EventArgs.NewValue / 1200
        End If
        ' NewValue is in hundredths of an inch: 1800 shows 18.00 inches and 1.50 ft.
        Root_Inches.Text = FormatNumber(EventArgs.NewValue / 100, 2) & " inches"
        Airfoil_Root_Chord.Text = FormatNumber(EventArgs.NewValue / 1200, 2) & " ft"
        Root_Metre.Text = FormatNumber((0.3048 * EventArgs.NewValue / 1200), 3) & " m"
        Chord(0) = EventArgs.NewValue / 1200
        ' Redrawing also reruns Calculate_MAC, which refreshes the area and aspect labels for the
        ' new chord.
        Call Draw_Airfoils()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Typed root chord in feet, accepted from 2 inches to 10 ft. A value below the current tip
    ''' lowers the tip as well, just as the root bar does.
    ''' </summary>
    Private Sub Airfoil_Root_Chord_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Airfoil_Root_Chord.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Root Chord (feet)")
        If Temp >= 2 / 12 And Temp <= 10 Then
            If Temp < Chord(2) Then
                ' Bars take hundredths of an inch: 0.5 ft gives 600.
                Tip_Chord_Length_Bar.Value = CInt((Temp * 12) * 100)
                Tip_Inches.Text = FormatNumber(Temp * 12, 2) & " inches"
                Airfoil_Tip_Chord.Text = FormatNumber(Temp, 2) & " ft"
                Tip_Metre.Text = FormatNumber((0.3048 * Temp), 3) & " m"
                Chord(2) = Temp
            End If
            Root_Chord_Length_Bar.Value = CInt((Temp * 12) * 100)
            Root_Inches.Text = FormatNumber(Temp * 12, 2) & " inches"
            Airfoil_Root_Chord.Text = FormatNumber(Temp, 2) & " ft"
            Root_Metre.Text = FormatNumber((0.3048 * Temp), 3) & " m"
            Chord(0) = Temp
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.167 feet and 10 feet.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Same as the feet entry after dividing by 0.3048; the limits are the foot limits in metres,
    ''' 0.0508 to 3.048 m.
    ''' </summary>
    Private Sub Root_Metre_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Root_Metre.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Root Chord (m)")
        If Temp >= 2 / 12 * 0.3048 And Temp <= 10 * 0.3048 Then
            ' The comparison with Chord(2) is made in feet.
            If Temp / 0.3048 < Chord(2) Then
                Tip_Chord_Length_Bar.Value = CInt(((Temp / 0.3048) * 12) * 100)
                Tip_Inches.Text = FormatNumber(Temp * 12 / 0.3048, 2) & " inches"
                Airfoil_Tip_Chord.Text = FormatNumber(Temp / 0.3048, 2) & " ft"
                Tip_Metre.Text = FormatNumber(Temp, 3) & " m"
                Chord(2) = Temp / 0.3048
            End If
            Root_Chord_Length_Bar.Value = CInt(((Temp / 0.3048) * 12) * 100)
            Root_Inches.Text = FormatNumber(Temp * 12 / 0.3048, 2) & " inches"
            Airfoil_Root_Chord.Text = FormatNumber(Temp / 0.3048, 2) & " ft"
            Root_Metre.Text = FormatNumber(Temp, 3) & " m"
            Chord(0) = Temp / 0.3048
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.05 and 3.048 m.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Inches version: 2 to 120 inches is the same 2-inch to 10-ft range, and Chord(2) * 12 puts
    ''' the tip in inches for the comparison.
    ''' </summary>
    Private Sub Root_Inches_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Root_Inches.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Root Chord (inches)")
        If (Temp >= 2) And (Temp <= 120) Then
            If Temp < Chord(2) * 12 Then
                Tip_Chord_Length_Bar.Value = CInt(Temp * 100)
                Tip_Inches.Text = FormatNumber(Temp, 2) & " inches"
                Airfoil_Tip_Chord.Text = FormatNumber(Temp / 12, 2) & " ft"
                Tip_Metre.Text = FormatNumber(0.3048 * Temp / 12, 3) & " m"
                Chord(2) = Temp / 12
            End If
            Root_Chord_Length_Bar.Value = CInt(Temp * 100)
            Root_Inches.Text = FormatNumber(Temp, 2) & " inches"
            Airfoil_Root_Chord.Text = FormatNumber(Temp / 12, 2) & " ft"
            Root_Metre.Text = FormatNumber((0.3048 * Temp / 12), 3) & " m"
            Chord(0) = Temp / 12
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & " 2 inches and 120 inches.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Mirror of the root bar: a tip moved above the root pushes the root up to match, so the root
    ''' is never shorter than the tip.
    ''' </summary>
    Private Sub Tip_Chord_Length_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Tip_Chord_Length_Bar.Scroll
        On Error GoTo Error_Handler
        If EventArgs.NewValue > Root_Chord_Length_Bar.Value Then
            Root_Chord_Length_Bar.Value = EventArgs.NewValue
            Root_Inches.Text = FormatNumber(EventArgs.NewValue / 100, 2) & " inches"
            Airfoil_Root_Chord.Text = FormatNumber(EventArgs.NewValue / 1200, 2) & " ft"
            Root_Metre.Text = FormatNumber(0.3048 * EventArgs.NewValue / 1200, 3) & " m"
            Chord(0) = EventArgs.NewValue / 1200
        End If
        Tip_Inches.Text = FormatNumber(EventArgs.NewValue / 100, 2) & " inches"
        Airfoil_Tip_Chord.Text = FormatNumber(EventArgs.NewValue / 1200, 2) & " ft"
        Tip_Metre.Text = FormatNumber(0.3048 * EventArgs.NewValue / 1200, 3) & " m"
        Chord(2) = EventArgs.NewValue / 1200
        Call Draw_Airfoils()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Typed tip chord in feet; a tip longer than the current root raises the root as well.
    ''' </summary>
    Private Sub Airfoil_Tip_Chord_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Airfoil_Tip_Chord.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Tip Chord (feet)")
        If Temp >= 2 / 12 And Temp <= 10 Then
            If Temp > Chord(0) Then
                Root_Chord_Length_Bar.Value = CInt((Temp * 12) * 100)
                Root_Inches.Text = FormatNumber(Temp * 12, 2) & " inches"
                Airfoil_Root_Chord.Text = FormatNumber(Temp, 2) & " ft"
                Root_Metre.Text = FormatNumber((0.3048 * Temp), 3) & " m"
                Chord(0) = Temp
            End If
            Tip_Chord_Length_Bar.Value = CInt((Temp * 12) * 100)
            Tip_Inches.Text = FormatNumber(Temp * 12, 2) & " inches"
            Airfoil_Tip_Chord.Text = FormatNumber(Temp, 2) & " ft"
            Tip_Metre.Text = FormatNumber((0.3048 * Temp), 3) & " m"
            Chord(2) = Temp
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.167 feet and 10 feet.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Metre entry for the tip, converted to feet before it is compared with Chord(0).
    ''' </summary>
    Private Sub Tip_Metre_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Tip_Metre.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Tip Chord (m)")
        If Temp >= 2 / 12 * 0.3048 And Temp <= 10 * 0.3048 Then
            If Temp / 0.3048 > Chord(0) Then
                Root_Chord_Length_Bar.Value = CInt(((Temp / 0.3048) * 12) * 100)
                Root_Inches.Text = FormatNumber(Temp * 12 / 0.3048, 2) & " inches"
                Airfoil_Root_Chord.Text = FormatNumber(Temp / 0.3048, 2) & " ft"
                Root_Metre.Text = FormatNumber(Temp, 3) & " m"
                Chord(0) = Temp / 0.3048
            End If
            Tip_Chord_Length_Bar.Value = CInt(((Temp / 0.3048) * 12) * 100)
            Tip_Inches.Text = FormatNumber(Temp * 12 / 0.3048, 2) & " inches"
            Airfoil_Tip_Chord.Text = FormatNumber(Temp / 0.3048, 2) & " ft"
            Tip_Metre.Text = FormatNumber(Temp, 3) & " m"
            Chord(2) = Temp / 0.3048
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.05 and 3.048 m.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Inch entry for the tip; the bar value is Temp * 100, so 9 inches gives 900.
    ''' </summary>
    Private Sub Tip_Inches_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Tip_Inches.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Tip Chord (inches)")
        If (Temp >= 2) And (Temp <= 120) Then
            If Temp > Chord(0) * 12 Then
                Root_Chord_Length_Bar.Value = CInt(Temp * 100)
                Root_Inches.Text = FormatNumber(Temp, 2) & " inches"
                Airfoil_Root_Chord.Text = FormatNumber(Temp / 12, 2) & " ft"
                Root_Metre.Text = FormatNumber(0.3048 * (Temp) / 12, 3) & " m"
                Chord(0) = Temp / 12
            End If
            Tip_Chord_Length_Bar.Value = CInt(Temp * 100)
            Tip_Inches.Text = FormatNumber(Temp, 2) & " inches"
            Airfoil_Tip_Chord.Text = FormatNumber(Temp / 12, 2) & " ft"
            Tip_Metre.Text = FormatNumber(0.3048 * (Temp) / 12, 3) & " m"
            Chord(2) = Temp / 12
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & " 2 inches and 120 inches.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Draws root, section 1 and tip into an off-screen buffer, shows it in Form1.Big_Picture and
    ''' copies it to the clipboard. Calculate_MAC runs before any point is computed, so section 1
    ''' and the area labels follow the latest chords, span and angles. Every point is scaled by
    ''' Chord(J)/Chord(0), so a root with X from 0 to 1 always spans 95% of the picture width and
    ''' the other sections are sized relative to it.
    ''' </summary>
    Private Sub Draw_Airfoils()
        Dim TempBrush As New SolidBrush(System.Drawing.Color.White)
        Dim BufferContext As BufferedGraphicsContext
        Dim Buffer As BufferedGraphics
        Dim I, J As Integer
        Dim X_Temp1 As Double
        Dim Y_Temp1 As Double
        Dim X_Temp_Previous As Integer
        Dim Y_Temp_Previous As Integer
        Dim X_Temp_Next As Integer
        Dim Y_Temp_Next As Integer

        Dim Pen1 As System.Drawing.Pen 'Declare new pen.
        BufferContext = BufferedGraphicsManager.Current 'Get the reference to the current buffer manager
        'Note: The BufferedGraphicsManager class manages graphics buffers for the application domain. 
        'Allocate a graphics buffer the size of the picture
        'using the format of the graphics object.
        Dim PictureGraphics As Graphics = Form1.Big_Picture.CreateGraphics
        ' The buffer is filled white first, so the previous drawing is fully covered before the
        ' sections are drawn.
        Buffer = BufferContext.Allocate(PictureGraphics, Form1.Big_Picture.DisplayRectangle)
        'So clear the buffer
        Buffer.Graphics.FillRectangle(TempBrush, New System.Drawing.Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
        ' Pen width comes from Airfoil_Screen_Width; its colour is reset for each section below.
        Pen1 = New Pen(Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)
        'Now, draw the airfoil, recalculating the MAC airfoil first.

        On Error GoTo Error_Handler
        'First of all, we need to calculate the MAC airfoil, displayed offset at the 50% line. The recalculation
        'is for both position and washout (load distribution spans).
        Call Calculate_MAC()

        'Now, connect the first data point of the root, MAC and tip airfoils. The true span for this, using
        'the root chord as the standard, is .5 to -.5.

        X_Temp1 = Air_Foil_Data_Y(1, 0) * Chord(0) / Chord(0) * Math.Sin(-Washout(0)) + (Air_Foil_Data_X(1, 0) - 0.5) * Chord(0) / Chord(0) * Math.Cos(-Washout(0))
        ' Together with the X line before it, this shifts X by -0.5, scales by the chord ratio and
        ' rotates the point by Washout(J), in radians as Math.Sin and Math.Cos require. With
        ' Washout 0, X 1 and Y 0, the result is (0.5, 0).
        Y_Temp1 = Air_Foil_Data_Y(1, 0) * Chord(0) / Chord(0) * Math.Cos(-Washout(0)) - (Air_Foil_Data_X(1, 0) - 0.5) * Chord(0) / Chord(0) * Math.Sin(-Washout(0))
        ' Screen Y is negated because picture coordinates grow downward. On an 800 by 400 picture,
        ' (0.5, 0) lands at pixel (780, 350).
        X_Temp_Previous = Int(X_Temp1 * Scale_Factor) + Center_X
        Y_Temp_Previous = Int(-Y_Temp1 * Scale_Factor) + Center_Y

        ' Links the first points of root, section 1 and tip with two line segments before the
        ' outlines are drawn.
        For J = 1 To 2
            X_Temp1 = Air_Foil_Data_Y(1, J) * Chord(J) / Chord(0) * Math.Sin(-Washout(J)) + (Air_Foil_Data_X(1, J) - 0.5) * Chord(J) / Chord(0) * Math.Cos(-Washout(J))
            Y_Temp1 = Air_Foil_Data_Y(1, J) * Chord(J) / Chord(0) * Math.Cos(-Washout(J)) - (Air_Foil_Data_X(1, J) - 0.5) * Chord(J) / Chord(0) * Math.Sin(-Washout(J))
            X_Temp_Next = Int(X_Temp1 * Scale_Factor) + Center_X
            Y_Temp_Next = Int(-Y_Temp1 * Scale_Factor) + Center_Y
            Buffer.Graphics.DrawLine(Pen1, X_Temp_Previous, Y_Temp_Previous, X_Temp_Next, Y_Temp_Next)
            X_Temp_Previous = X_Temp_Next
            Y_Temp_Previous = Y_Temp_Next
        Next

        'Now, draw the airfoils.
        For J = 0 To 2 '(J = 0 = root, J = 1 = MAC, and J = 2 = tip)
            Pen1.Color = (Color.FromArgb(255, 0, 0, 0))
            ' Root and tip are drawn in black, section 1 in gray.
            If J = 1 Then Pen1.Color = (Color.FromArgb(255, 128, 128, 128)) 'MAC is in a gray color.
            X_Temp1 = Air_Foil_Data_Y(1, J) * Chord(J) / Chord(0) * Math.Sin(-Washout(J)) + (Air_Foil_Data_X(1, J) - 0.5) * Chord(J) / Chord(0) * Math.Cos(-Washout(J))
            Y_Temp1 = Air_Foil_Data_Y(1, J) * Chord(J) / Chord(0) * Math.Cos(-Washout(J)) - (Air_Foil_Data_X(1, J) - 0.5) * Chord(J) / Chord(0) * Math.Sin(-Washout(J))
            X_Temp_Previous = Int(X_Temp1 * Scale_Factor) + Center_X
            Y_Temp_Previous = Int(-Y_Temp1 * Scale_Factor) + Center_Y
            ' Each outline joins consecutive points 1 to Foil_Data_Count(J); a section with fewer
            ' than two points draws nothing.
            For I = 2 To Foil_Data_Count(J)
                X_Temp1 = Air_Foil_Data_Y(I, J) * Chord(J) / Chord(0) * Math.Sin(-Washout(J)) + (Air_Foil_Data_X(I, J) - 0.5) * Chord(J) / Chord(0) * Math.Cos(-Washout(J))
                Y_Temp1 = Air_Foil_Data_Y(I, J) * Chord(J) / Chord(0) * Math.Cos(-Washout(J)) - (Air_Foil_Data_X(I, J) - 0.5) * Chord(J) / Chord(0) * Math.Sin(-Washout(J))
                X_Temp_Next = Int(X_Temp1 * Scale_Factor) + Center_X
                Y_Temp_Next = Int(-Y_Temp1 * Scale_Factor) + Center_Y
                Buffer.Graphics.DrawLine(Pen1, X_Temp_Previous, Y_Temp_Previous, X_Temp_Next, Y_Temp_Next)
                X_Temp_Previous = X_Temp_Next
                Y_Temp_Previous = Y_Temp_Next
            Next
        Next

        ' Shows the buffer in the picture box, then renders it again into a bitmap 10 pixels
        ' smaller each way for the clipboard, which mnuHelp_Click reads back.
        Buffer.Render(PictureGraphics)
        Dim bmpScreenCapture As New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
        My.Computer.Clipboard.Clear()
        Using g As Graphics = Graphics.FromImage(bmpScreenCapture)
            'Load the clipboard.
            Buffer.Render(g)
            My.Computer.Clipboard.SetImage(bmpScreenCapture)
        End Using
        Pen1.Dispose()
        Buffer.Dispose()
        PictureGraphics.Dispose()
        bmpScreenCapture.Dispose()
        TempBrush.Dispose()
Error_Handler:

    End Sub
    ''' <summary>
    ''' The bar value minus 1000 is the washout in hundredths of a degree: 1250 gives 2.50.
    ''' Washout(2) is stored as the root angle plus this washout.
    ''' </summary>
    Private Sub Washout_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Washout_Bar.Scroll
        On Error GoTo Error_Handler
        Washout_Degrees.Text = FormatNumber((EventArgs.NewValue - 1000) / 100, 2)
        Washout(2) = Degree * ((EventArgs.NewValue - 1000) / 100) + Washout(0)
        Call Draw_Airfoils()
Error_Handler:

    End Sub
    Private Sub Washout_Degrees_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Washout_Degrees.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Washout (degrees)")
        ' Limits of -10 to 10 degrees keep the bar value, 1000 + 100 * Temp, between 0 and 2000.
        If Temp <= 10 And Temp >= -10 Then
            Washout_Bar.Value = CInt(1000 + 100 * Temp)
            Washout_Degrees.Text = FormatNumber(Temp, 2)
            Washout(2) = Degree * Temp + Washout(0)
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "-10 and 10 degrees.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Changing the root angle also rebuilds Washout(2) from the washout bar, so the tip keeps the
    ''' same washout relative to the root. A bar value of 1200 gives Washout(0) of +2 degrees and
    ''' shows -2.00.
    ''' </summary>
    Private Sub Incidence_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Incidence_Bar.Scroll
        On Error GoTo Error_Handler
        Incidence_Degrees.Text = FormatNumber((1000 - EventArgs.NewValue) / 100, 2)
        Washout(0) = -Degree * (1000 - EventArgs.NewValue) / 100
        Washout(2) = Degree * ((Washout_Bar.Value - 1000) / 100) + Washout(0)
        Call Draw_Airfoils()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Typed incidence is shown as entered and stored negated in Washout(0); 3 degrees sets the bar
    ''' to 700.
    ''' </summary>
    Private Sub Incidence_Degrees_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Incidence_Degrees.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Incidence (degrees)")
        If Temp <= 10 And Temp >= -10 Then
            Incidence_Bar.Value = CInt(1000 - 100 * Temp)
            Incidence_Degrees.Text = FormatNumber(Temp, 2)
            Washout(0) = -Degree * Temp
            Washout(2) = Degree * ((Washout_Bar.Value - 1000) / 100) + Washout(0)
            Call Draw_Airfoils()
        Else
            MsgBox("The allowable range is between" & vbCrLf & "-10 and 10 degrees.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' The span bar is in hundredths of a foot. Area and aspect ratio update here, but there is no
    ''' redraw, so section 1's spanwise position waits for the next Draw_Airfoils.
    ''' </summary>
    Private Sub Wing_Span_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Wing_Span_Bar.Scroll
        On Error GoTo Error_Handler
        Wing_Span.Text = FormatNumber(EventArgs.NewValue / 100, 2) & " ft"
        Wing_SpanMetre.Text = FormatNumber((0.3048 * EventArgs.NewValue / 100), 3) & " m"
        WingSpan = EventArgs.NewValue / 100
        Area_Label.Text = FormatNumber(WingSpan * (Chord(0) + Chord(2)) / 2, 1) & " ft^2"
        Area_LabelMetre.Text = FormatNumber(0.3048 * WingSpan * 0.3048 * (Chord(0) + Chord(2)) / 2, 1) & " m^2"
        Aspect_Label.Text = "Aspect Ratio: " & FormatNumber(WingSpan / ((Chord(0) + Chord(2)) / 2), 1)
Error_Handler:

    End Sub
    Private Sub Wing_Span_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Wing_Span.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Wing Span (feet)")
        ' Accepts 0.05 to 50 ft, which makes the bar value Temp * 100 run from 5 to 5000.
        If Temp >= 0.05 And Temp <= 50 Then
            Wing_Span_Bar.Value = CInt(Temp * 100)
            Wing_Span.Text = FormatNumber(Temp, 2) & " ft"
            Wing_SpanMetre.Text = FormatNumber(0.3048 * Temp, 3) & " m"
            WingSpan = Temp
            Area_Label.Text = FormatNumber(WingSpan * (Chord(0) + Chord(2)) / 2, 1) & " ft^2"
            Area_LabelMetre.Text = FormatNumber(0.3048 * WingSpan * 0.3048 * (Chord(0) + Chord(2)) / 2, 1) & " m^2"
            Aspect_Label.Text = "Aspect Ratio: " & FormatNumber(WingSpan / ((Chord(0) + Chord(2)) / 2), 1)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.05 and 50 feet.")
        End If
Error_Handler:

    End Sub
    Private Sub Wing_SpanMetre_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Wing_SpanMetre.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Wing Span (m)")
        ' The metre limits are the foot limits times 0.3048, 0.01524 to 15.24 m; the span is
        ' stored in feet.
        If Temp >= 0.0152 And Temp <= 50 * 0.3048 Then
            Wing_Span_Bar.Value = CInt((Temp / 0.3048) * 100)
            Wing_Span.Text = FormatNumber(Temp / 0.3048, 2) & " ft"
            Wing_SpanMetre.Text = FormatNumber(Temp, 3) & " m"
            WingSpan = Temp / 0.3048
            Area_Label.Text = FormatNumber(WingSpan * (Chord(0) + Chord(2)) / 2, 1) & " ft^2"
            Area_LabelMetre.Text = FormatNumber(0.3048 * WingSpan * 0.3048 * (Chord(0) + Chord(2)) / 2, 1) & " m^2"
            Aspect_Label.Text = "Aspect Ratio: " & FormatNumber(WingSpan / ((Chord(0) + Chord(2)) / 2), 1)
        Else
            MsgBox("The allowable range is between" & vbCrLf & "0.015 and 15.24 m.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Inverted bar: a value of 8000 means 2000 lb. Weight does not affect the drawing, so there is
    ''' no redraw.
    ''' </summary>
    Private Sub Gross_Weight_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Gross_Weight_Bar.Scroll
        On Error GoTo Error_Handler
        Gross_Weight.Text = FormatNumber(10000 - EventArgs.NewValue, 0) & " lb"
        Gross_WeightKG.Text = FormatNumber(0.45359237 * (10000 - EventArgs.NewValue), 0) & " kg"
        GrossWeight = 10000 - EventArgs.NewValue
Error_Handler:

    End Sub
    Private Sub Gross_Weight_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Gross_Weight.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Gross weight (pounds)")
        ' Limits of 5 to 10000 lb keep the inverted bar value, 10000 - Temp, between 0 and 9995.
        If Temp >= 5 And Temp <= 10000 Then
            Gross_Weight_Bar.Value = CInt(10000 - Temp)
            Gross_Weight.Text = FormatNumber(Temp, 0) & " lb"
            Gross_WeightKG.Text = FormatNumber(0.45359237 * Temp, 0) & " kg"
            GrossWeight = Temp
        Else
            MsgBox("The allowable range is between" & vbCrLf & "5 and 10000 pounds.")
        End If
Error_Handler:

    End Sub
    Private Sub Gross_WeightKG_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Gross_WeightKG.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Gross weight (kg)")
        ' The kilogram limits are the pound limits times 0.45359237; the weight is stored in
        ' pounds.
        If Temp >= 5 * 0.45359237 And Temp <= 10000 * 0.45359237 Then
            Gross_Weight_Bar.Value = CInt((10000 - (Temp / 0.45359237)))
            Gross_Weight.Text = FormatNumber(Temp / 0.45359237, 0) & " lb"
            Gross_WeightKG.Text = FormatNumber(Temp, 0) & " kg"
            GrossWeight = Temp / 0.45359237
        Else
            MsgBox("The allowable range is between" & vbCrLf & "2 and 4535 kg.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' The bar is in tenths of mph: 1000 means 100 mph, stored as 146.67 ft/sec.
    ''' </summary>
    Private Sub Max_Speed_Bar_Change(ByVal EventSender As System.Object, ByVal EventArgs As System.Windows.Forms.ScrollEventArgs) Handles Max_Speed_Bar.Scroll
        On Error GoTo Error_Handler
        Max_Speed_MPH.Text = FormatNumber(EventArgs.NewValue / 10, 0) & " mph"
        MaxSpeed = (EventArgs.NewValue / 10) * 5280 / 3600
        Max_Speed_FPS.Text = FormatNumber(MaxSpeed, 0) & " ft/sec"
        Max_Speed_MPS.Text = FormatNumber(0.3048 * MaxSpeed, 0) & " m/sec"
Error_Handler:

    End Sub
    Private Sub Max_Speed_FPS_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Max_Speed_FPS.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Maximum Velocity (ft/sec)")
        If Temp >= 7 And Temp <= 587 Then 'These convert to miles per hour (about 4.8 to 400 mph).
            ' The bar gets tenths of mph: 587 ft/sec becomes 4002.
            Max_Speed_Bar.Value = CInt(10 * Temp * 3600 / 5280)
            Max_Speed_FPS.Text = FormatNumber(Temp, 0) & " ft/sec"
            Max_Speed_MPS.Text = FormatNumber(0.3048 * Temp, 0) & " m/sec"
            MaxSpeed = Temp
            Max_Speed_MPH.Text = FormatNumber(MaxSpeed * 3600 / 5280, 0) & " mph"
        Else
            MsgBox("The allowable range is between" & vbCrLf & "7 and 587 ft/sec.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Metre entry, converted to ft/sec before it sets the bar and MaxSpeed.
    ''' </summary>
    Private Sub Max_Speed_MPS_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Max_Speed_MPS.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Maximum Velocity (m/sec)")
        If Temp >= 7 * 0.3048 And Temp <= 587 * 0.3048 Then
            Max_Speed_Bar.Value = CInt(10 * (Temp / 0.3048) * 3600 / 5280)
            Max_Speed_FPS.Text = FormatNumber(Temp / 0.3048, 0) & " ft/sec"
            Max_Speed_MPS.Text = FormatNumber(Temp, 0) & " m/sec"
            MaxSpeed = Temp / 0.3048
            Max_Speed_MPH.Text = FormatNumber(MaxSpeed * 3600 / 5280, 0) & " mph"
        Else
            MsgBox("The allowable range is between" & vbCrLf & "2 and 168 m/sec.")
        End If
Error_Handler:

    End Sub
    Private Sub Max_Speed_MPH_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Max_Speed_MPH.Click
        Dim Temp As Double
        On Error GoTo Error_Handler
        Temp = InputBox("Maximum Velocity (miles per hour)")
        If Temp >= 5 And Temp <= 400 Then
            ' Tenths of mph: 60 mph sets 600 and stores 88 ft/sec.
            Max_Speed_Bar.Value = CInt(Temp * 10)
            Max_Speed_MPH.Text = FormatNumber(Temp, 0) & " mph"
            MaxSpeed = Temp * 5280 / 3600
            Max_Speed_FPS.Text = FormatNumber(MaxSpeed, 0) & " ft/sec"
            Max_Speed_MPS.Text = FormatNumber(0.3048 * MaxSpeed, 0) & " m/sec"
        Else
            MsgBox("The allowable range is between" & vbCrLf & "5 and 400 miles per hour.")
        End If
Error_Handler:

    End Sub
    ''' <summary>
    ''' Fits a clamped spline to the tip section, with Y as a function of an angle, so the closed
    ''' outline can be sampled by position. Each accepted point's X maps to acos(2X - 1), which is 0
    ''' at X 1 and Pi at X 0. A point whose X is below the previous array entry's X is mirrored to
    ''' 2*Pi minus that angle. Results go to the shared Spline_X, Spline_Y and ErrorFlag used by
    ''' Form1.Clamped_Spline_Coefficients.
    ''' </summary>
    Private Sub Calculate_Spline_Coefficients()
        Dim I As Integer
        Dim Derivative_Start As Double
        Dim Derivative_End As Double
        Dim X_Temp As Double

        On Error GoTo Error_Handler
        'This works like the usual spline coefficient calculations and uses subroutine
        'Clamped_Spline_Coefficients in the main program. The only difference is that the X_Data
        'is always in radian range and the organization of data takes advantage of this,
        'using decreasing value.

        'This draws off of the nose of the airfoil for the increasing X-data entries. If the data
        'is in the range of 0 to 1, the value is acceptable and placed in the Spline_X/Y array.
        'The increasing part of the Y is forced to increment between 0 and 2 and is translated
        'to the correct X-value. Otherwise, the value is rejected and not included in the
        'splining.
        ErrorFlag = False
        ' The spline starts at angle 0 with the Y of the tip's last point; the loop then walks the
        ' remaining points backwards from there.
        Spline_X(1) = 0
        Spline_Y(1) = Air_Foil_Data_Y(Foil_Data_Count(2), 2) 'Force the first value to be set to the "turning point." For the
        'airfoil, this is Y_data(Foil_Data_Count, J)
        Spline_Count = 1
        For I = Foil_Data_Count(2) - 1 To 1 Step -1
            X_Temp = Air_Foil_Data_X(I, 2)
            ' Points with X outside 0..1 are skipped, so Spline_Count can end up below
            ' Foil_Data_Count(2).
            If (X_Temp >= 0 And X_Temp <= 1) Then 'Acceptable data
                Spline_Count = Spline_Count + 1
                X_Temp = 2 * X_Temp - 1
                ' An x of exactly 1 or -1 is set directly, since the formula below would divide by
                ' a zero square root there.
                If X_Temp = 1 Then
                    Spline_X(Spline_Count) = 0
                Else
                    If X_Temp = -1 Then
                        Spline_X(Spline_Count) = Pi
                    Else
                        ' atan(-x / sqrt(1 - x^2)) + Pi/2 equals acos(x). For example, X 0.25
                        ' gives x -0.5 and an angle of 2.094, which the mirror test below turns
                        ' into 4.189 when X is falling.
                        Spline_X(Spline_Count) = Math.Atan((-X_Temp) / Math.Sqrt(-X_Temp * X_Temp + 1)) + 2 * Math.Atan(1)
                    End If
                End If
                'Test for if the data is increasing or decreasing in X.
                If Air_Foil_Data_X(I, 2) < Air_Foil_Data_X(I - 1, 2) Then Spline_X(Spline_Count) = 2 * Pi - Spline_X(Spline_Count)
                ' Y is stored unchanged; only the abscissa is transformed.
                Spline_Y(Spline_Count) = Air_Foil_Data_Y(I, 2)
            End If
        Next
        ' If the walk did not end on point 1's Y, a closing point at 2*Pi with the starting Y is
        ' added, so the curve returns to where it began.
        If Spline_Y(Spline_Count) <> Air_Foil_Data_Y(1, 2) Then 'Spline_X(Spline_Count) would be zero if there was no data added
            'to the End of the lower surface (e.g., a "0-fix").
            Spline_Count = Spline_Count + 1
            Spline_Y(Spline_Count) = Air_Foil_Data_Y(Foil_Data_Count(2), 2)
            Spline_X(Spline_Count) = 2 * Pi
        End If
        If Spline_X(Spline_Count) = 0 Then Spline_X(Spline_Count) = 2 * Pi 'This fix makes sure we'RE all the way around 2 * Pi.

        'Estimates of the derivative at the start and end of the lower surface. Since it is
        'possible that there are two 0-data digits instead of 1, we want to chose the value just
        'off of the end.
        Derivative_Start = (Spline_Y(2) - Spline_Y(1)) / (Spline_X(2) - Spline_X(1))
        ' End slopes are one-sided differences over the first two and last two spline points,
        ' passed in as the clamped end conditions.
        Derivative_End = (Spline_Y(Spline_Count) - Spline_Y(Spline_Count - 1)) / (Spline_X(Spline_Count) - Spline_X(Spline_Count - 1))

        ' The fit reports failure by setting ErrorFlag, which was cleared above and is checked
        ' next.
        Call Form1.Clamped_Spline_Coefficients(Spline_Count, Derivative_Start, Derivative_End)
        If ErrorFlag Then
            MsgBox("There is an error in the calculation of spline coefficients." & vbCrLf & "Execution terminating.")
            Exit Sub
        End If
        Exit Sub
Error_Handler:
        ' Any run-time error in this routine is handed to Form1.SaveAllParametersOnError along
        ' with the routine's name.
        Call Form1.SaveAllParametersOnError("frmWing.Calculate_Spline_Coefficients")

    End Sub
    Private Sub Calculate_Surface()
        'This routine will get the new surface for the Two Airfoil case. It is
        'actualy combining the prior new radius calculation with a new airfoil
        'calculation.
        Dim X_Temp As Double
        Dim Angle_Temp As Double
        Dim I As Integer
        On Error GoTo Error_Handler

        'Special care is given to the first and last points.
        Air_Foil_Data_X(1, 1) = Air_Foil_Data_X(1, 0)
        ' End points are copied straight from the root, so Temp_Airfoil_Y starts and ends at the
        ' root's Y rather than the spline's.
        Temp_Airfoil_Y(1) = Air_Foil_Data_Y(1, 0)
        Air_Foil_Data_X(Foil_Data_Count(1), 1) = Air_Foil_Data_X(Foil_Data_Count(0), 0)
        Temp_Airfoil_Y(Foil_Data_Count(1)) = Air_Foil_Data_Y(Foil_Data_Count(0), 0)

        ' Interior points reuse the root's X positions, so section 1 has the root's spacing and
        ' point count.
        For I = 2 To Foil_Data_Count(1) - 1
            Air_Foil_Data_X(I, 1) = Air_Foil_Data_X(I, 0)
            X_Temp = Air_Foil_Data_X(I, 1)

            ' Same mapping as the fitting routine: angle = acos(2X - 1).
            X_Temp = 2 * X_Temp - 1
            ' Unlike in the fitting routine, an X outside 0..1 is clamped to angle 0 or Pi instead
            ' of being skipped, so every interior point gets a value.
            If X_Temp >= 1 Then
                Angle_Temp = 0
            Else
                If X_Temp <= -1 Then
                    Angle_Temp = Pi
                Else
                    Angle_Temp = Math.Atan((-X_Temp) / Math.Sqrt(-X_Temp * X_Temp + 1)) + 2 * Math.Atan(1)
                End If
            End If

            'Now, do the backside of the airfoil with correct Spline_x. Differences for this surface is
            'different, so check for that here.
            If Air_Foil_Data_X(I, 1) < Air_Foil_Data_X(I - 1, 1) Then
                ' Same mirror rule as in Calculate_Spline_Coefficients, so the root's angles
                ' follow the convention the tip spline was built with.
                Angle_Temp = 2 * Pi - Angle_Temp
            End If
            ' Evaluates the tip spline at this angle, which gives the tip's Y at the root's X on
            ' the matching side of the outline.
            Temp_Airfoil_Y(I) = Form1.Spline_Fit(Spline_Count, Angle_Temp)
        Next

        Exit Sub

Error_Handler:
        Call Form1.SaveAllParametersOnError("frmWing.Calculate_Surface")

    End Sub
    ''' <summary>
    ''' Accepts the edits: sets Recalculation_Flag, turns every section back into absolute
    ''' coordinates using its current chord, refreshes the picture and closes the form.
    ''' </summary>
    Private Sub UpdateCalcs_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles UpdateCalcs.Click
        Dim I, J As Integer
        On Error GoTo Error_Handler
        'Make the picture and recalculate all of the parameters...
        Recalculation_Flag = True
        For J = 0 To 2
            For I = 1 To Foil_Data_Count(J)
                ' Inverse of Load's normalization, using the chord as it is now, so a changed
                ' chord rescales the shape: X 0 with Chord 3 ft becomes -1.5 ft.
                Air_Foil_Data_X(I, J) = (Air_Foil_Data_X(I, J) - 0.5) * Chord(J)
                Air_Foil_Data_Y(I, J) = Air_Foil_Data_Y(I, J) * Chord(J)
            Next
        Next
        Form1.Big_Picture.Refresh()
        Me.Close()
Error_Handler:

    End Sub
    ''' <summary>
    ''' Discards the edits by writing every saved copy back and clearing Recalculation_Flag.
    ''' </summary>
    Private Sub Cancel_Click(ByVal EventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Cancel.Click
        Dim I, J As Integer
        On Error GoTo Error_Handler
        ' If the flag was set when the form opened, the UpdateCalcs path runs first; the restores
        ' below then overwrite the airfoil data it converted.
        If InitialRecalculation_Flag Then UpdateCalcs_Click(UpdateCalcs, New System.EventArgs)
        ' The flag ends False whichever path ran above.
        Recalculation_Flag = False
        Call BlankDisplay()
        Num_Airfoil = Num_Airfoil_Save
        MSL = MSL_Save : Rho = Rho_Save : Viscosity = Viscosity_Save
        WingSpan = WingSpan_Save
        GrossWeight = GrossWeight_Save
        MaxSpeed = MaxSpeed_Save
        ' The saved counts are restored before each inner loop, so every section gets back exactly
        ' the points that were copied at Load.
        For J = 0 To 2
            Chord(J) = Chord_Save(J)
            Header(J) = Header_Save(J)
            Washout(J) = Washout_Save(J)
            Foil_Data_Count(J) = Foil_Data_Count_Save(J)
            For I = 1 To Foil_Data_Count(J)
                Air_Foil_Data_X(I, J) = Air_Foil_Data_X_Save(I, J)
                Air_Foil_Data_Y(I, J) = Air_Foil_Data_Y_Save(I, J)
            Next
        Next
        ' Refreshing repaints the picture so the drawing made while editing is replaced.
        Form1.Big_Picture.Refresh()
        Me.Close()
Error_Handler:

    End Sub
End Class
