Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out the root section first: a sweep of angles, the angle meeting the lift requirement
    ''' at MaxSpeed, the stall angle and speed, then the rows between. MAC and tip are then
    ''' evaluated at the same speeds.
    ''' </summary>
    Private Sub Calculate_Wing_Lift()

        ' Any runtime error below, including an index running off an array in the search loops,
        ' jumps to ErrHandler. ErrHandler replaces every row with the root Reynolds number at
        ' MaxSpeed and copies the root angles to all sections.
        On Error GoTo ErrHandler

        Dim Old_Alpha, Old_Lift_Coef, New_Alpha, New_Lift_Coef, Slope As Double

        Dim i, j As Integer

        Dim SurfaceCode As String

        Dim StallFlag As Integer

        Dim Critical_Mach_Exceeded As Boolean

        Dim WingArea, Lift_Required As Double

        ProgressBarControl.ProgressBar.Value = 0
        ProgressBarControl.Visible = True
        UpdateProgress("Finding Minimum Angle of Attack", 1, Num_Alpha + 1)

        mnuAirfoil_1.Text = "Root - " & Header(0)

        mnuAirfoil_2.Text = " MAC - " & Header(1)

        mnuAirfoil_3.Text = " Tip - " & Header(2)

        btnAirfoil2.Enabled = True

        btnAirfoil3.Enabled = True

        ' The remainder of this procedure calculates the aerodynamic
        ' characteristics at the root of the wing at the maximum and
        ' minimum airspeeds.

        Initialize()

        ' To begin, the program needs a guess at the maximum angle of attack to
        ' start the calculations. To do this, a value for the lift coefficient
        ' at which the plane would stall is estimated. This may be done by
        ' estimating from the lift curve of the wing airfoil or NACA direct,
        ' using a value of from 1.1 to 1.3 for ClMax.

        WingArea = WingSpan * (Chord(0) + Chord(2)) / 2

        ' Lift coefficient needed at top speed, W / (0.5 * Rho * V^2 * S). With 10000 N, Rho
        ' 1.225, 50 m/s and 15 m^2 this is about 0.435.
        Lift_Required = GrossWeight / (0.5 * Rho * MaxSpeed ^ 2 * WingArea)

        ' The lift coefficient must be modified to account for the section
        ' of wing without wings.  This only affects the MAC of the aeroplane and
        ' the following formula is based on a trapazoidal approximation of the
        ' section areas.  Actually, the root section of the wing will be squared off, but the error is small and
        ' will be ignored.

        Lift_Required = Lift_Required * 4 * WingArea / (Chord(0) * WingSpan * Pi)

        ' Reynolds number is V * Rho * c / Viscosity, so Viscosity here is the dynamic viscosity.
        ' The first root sweep runs at MaxSpeed.
        Reynolds(0, 0) = MaxSpeed * Rho * Chord(0) / Viscosity

        Free_Stream(0, 0) = MaxSpeed

        Free_Stream(0, 1) = MaxSpeed

        Free_Stream(0, 2) = MaxSpeed

        Panel_Setup(0)

        If ErrorFlag Then

            ' Marks the root as having no airfoil data before leaving.
            Foil_Data_Count(0) = 0

            Exit Sub

        Else

            Matrix_Setup(0)

        End If

        ' Use the following equations to interpolate between points to determine
        ' the length of the laminar flow region on the upper and lower surfaces.
        ' This value will be needed to determine the skin drag on the wing.

        If Lower_LaminarTurbulent_Transition = 1 Then

            Lower_LaminarTurbulent_Transition_Length(0) = 0

        Else

            j = 2

            ' Transition is a fraction of chord, while profile X is measured from mid-chord, hence
            ' the 0.5 offset. For chord 1.5 and transition 0.3, the point is at X = -0.3.
            While (Air_Foil_Profile_X(j, 0) > Chord(0) * (Lower_LaminarTurbulent_Transition - 0.5))

                j = j + 1

            End While

            ' Linear interpolation of surface length between points j - 1 and j at the transition
            ' X.
            Lower_LaminarTurbulent_Transition_Length(0) = Airfoil_Surface(j, 0) - ((Airfoil_Surface(j, 0) - Airfoil_Surface(j - 1, 0)) * (Air_Foil_Profile_X(j, 0) - Chord(0) * (Lower_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(j, 0) - Air_Foil_Profile_X(j - 1, 0)))

        End If

        If Upper_LaminarTurbulent_Transition = 1 Then

            Upper_LaminarTurbulent_Transition_Length(0) = Airfoil_Surface((2 * Foil_Data_Count(0)) - 1, 0)

        Else

            ' The upper surface is read backwards from the last profile point, 2 * Foil_Data_Count
            ' - 1.
            j = (2 * Foil_Data_Count(0)) - 1

            While (Air_Foil_Profile_X(j, 0) > Chord(0) * (Upper_LaminarTurbulent_Transition - 0.5))

                j = j - 1

            End While

            Upper_LaminarTurbulent_Transition_Length(0) = Airfoil_Surface(j, 0) - ((Airfoil_Surface(j, 0) - Airfoil_Surface(j + 1, 0)) * (Air_Foil_Profile_X(j, 0) - Chord(0) * (Upper_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(j, 0) - Air_Foil_Profile_X(j + 1, 0)))

        End If

        ' The procedure Panel_Setup fills the Air_Foil_Profile_X() and
        ' Air_Foil_Profile_Y() arrays and establish the parameters that
        ' determine the panel lengths. The procedure Matrix_Setup fills
        ' the coefficient array that determines all perferences to the free
        ' stream. This array is determined without correlations to the angle
        ' of attack, and may be used for any angle of attack. The initial
        ' values it returns for the lift coefficients are for a zero degree
        ' angle of attack.

        ' The first angle of attack is calculated to be a small value to
        ' establish the region on the lift curve. This is typically -8 degrees,
        ' but be cautioned that geometry of the wing may cause it to be
        ' different on NACA data modified by xfoil.

        For j = 0 To Num_Alpha

            UpdateProgress("Finding Min AoA", j + 1, Num_Alpha + 1)

            ' Sweeps from -8 to +22 degrees in Num_Alpha equal steps, offset by root washout. With
            ' Num_Alpha = 30 each step is 1 degree.
            Alpha(j, 0) = -8 * Degree + ((j * 30) * Degree / Num_Alpha) - Washout(0)

            Inviscid(j, 0)

            Reynolds(0, 0) = Reynolds(0, 0)

            Viscous(j, 0)

            ' Cleared before every call so the flag reflects only the current row.
            Critical_Mach_Exceeded = False

            If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(j, 0, Critical_Mach_Exceeded)

        Next j

        ' Once the base lift coefficients have been established, the following
        ' calculations the zero lift coefficent and the location of the aerodynamic
        ' center. This information and the wash out are used to establish the
        ' base lift coefficients for the viscous plots.

        Calculated_Zero_Lift(0)

        ' Zero lift and aerodynamic centre must be found before Lift_Pitch_Correction uses them.
        Aerodynamic_Center(0)

        For j = 0 To Num_Alpha

            Lift_Pitch_Correction(j, 0)

        Next j

        ' To find the angle of attack Alpha(0,0) at which the wing meets the lift
        ' requirement at the maximum airspeed, the program will look for the angles
        ' of attack that bracket the required lift coefficient and interpolate.

        UpdateProgress("Finding Max AoA", 1, Num_Alpha + 1)

        j = 0

        ' Stops at the first swept angle whose lift reaches Lift_Required. If that is row 0, row j
        ' - 1 does not exist. If no row reaches it, j runs past Num_Alpha. Either way control goes
        ' to ErrHandler.
        Do While (Lift_Coef(j, 0) < Lift_Required)

            j = j + 1

        Loop

        Old_Alpha = Alpha((j - 1), 0)

        Old_Lift_Coef = Lift_Coef((j - 1), 0)

        New_Alpha = Alpha(j, 0)

        New_Lift_Coef = Lift_Coef(j, 0)

        Slope = (New_Lift_Coef - Old_Lift_Coef) / (New_Alpha - Old_Alpha)

        ' Linear interpolation between the bracketing rows. With 2 and 3 degrees giving 0.40 and
        ' 0.50, a required 0.435 gives about 2.35 degrees.
        Alpha(0, 0) = Old_Alpha + ((Lift_Required - Old_Lift_Coef) / Slope)

        ' Row 0 is recomputed at the interpolated angle, so the swept values for row 0 are
        ' replaced.
        Inviscid(0, 0)

        Viscous(0, 0)

        Critical_Mach_Exceeded = False

        If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(0, 0, Critical_Mach_Exceeded)

        If Critical_Mach_Exceeded Then

            MsgBox("Critical Mach exceeded at the maximum airspeed." + Chr(13) + Chr(10) + "Compressibility effects are not calculated for" + Chr(13) + Chr(10) + "Airfoil " & Header(0) & Chr(13) & Chr(10) + "at " & FormatNumber(Alpha(0, 0) / Degree, 2) & " degree Angle of Attack.")

            Critical_Mach_Flag(0, 0) = True

        End If

        Lift_Pitch_Correction(0, 0)

        ' The angles of attack for the tip and MAC are calculated using a realtive
        ' amount of washout based on the percent of the semi-span for each of the
        ' respective section.

        Alpha(0, 1) = Alpha(0, 0) - Washout(1) + Washout(0)

        Alpha(0, 2) = Alpha(0, 0) - Washout(2) + Washout(0)

        Reynolds(0, 1) = MaxSpeed * Rho * Chord(1) / Viscosity

        Reynolds(0, 2) = MaxSpeed * Rho * Chord(2) / Viscosity

        ProgressBarControl.ProgressBar.Value = 0
        ProgressBarControl.Visible = True
        UpdateProgress("Finding Maximum Angle of Attack", 2, Num_Alpha + 1)

        j = j + 1

        ' This step will suffice to calculate the flow conditions for most wings
        ' with a fairly normal amount of washout.
        While (j < (Num_Alpha + 1))

            ' New_Lift_Coef is raised as higher lift is found, so New_Alpha ends as the swept
            ' angle with the peak lift.
            If Lift_Coef(j, 0) > New_Lift_Coef Then

                New_Alpha = Alpha(j, 0)

                New_Lift_Coef = Lift_Coef(j, 0)

            End If

            j = j + 1

        End While

        ' From that value, the wing is moved by steps of 2-degrees in the positive Alpha direction
        ' while the lift keeps increasing. When the lift drops, it works its way back in smaller and
        ' smaller steps until the step falls below a small fraction of a degree. The free stream
        ' velocity is adjusted at each step so that the wing carries the weight of the aircraft.

        ' Any condition found to be critical is calculated using only incompressible flow,
        ' since the calculations for compressibility effects are no longer valid at that point.

        Slope = 2 * Degree

        ' Starts two steps (4 degrees) below that angle, so the climb approaches the peak from
        ' below.
        Alpha(Num_Alpha, 0) = New_Alpha - (2 * Slope)

        ' Level-flight speed, V = sqrt(W / (0.5 * Rho * S * CL)).
        Free_Stream(Num_Alpha, 0) = (GrossWeight / (0.5 * Rho * WingArea * New_Lift_Coef)) ^ 0.5

        Reynolds(Num_Alpha, 0) = Free_Stream(Num_Alpha, 0) * Rho * Chord(0) / Viscosity

        Inviscid(Num_Alpha, 0)

        Viscous(Num_Alpha, 0)

        Critical_Mach_Exceeded = False

        If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(Num_Alpha, 0, Critical_Mach_Exceeded)

        Lift_Pitch_Correction(Num_Alpha, 0)

        ' Increment the the angle of attack until the maximum lift is found.
        ' This will become the minimum flying speed, so set Free_Stream to
        ' find the new free stream velocity for the level angle of attack.

        New_Lift_Coef = Lift_Coef(Num_Alpha, 0)

        Free_Stream(Num_Alpha, 0) = (GrossWeight / (0.5 * Rho * WingArea * New_Lift_Coef)) ^ 0.5

        Reynolds(Num_Alpha, 0) = Free_Stream(Num_Alpha, 0) * Rho * Chord(0) / Viscosity

        StallFlag = 0

        ' The step halves each time lift falls. From 2 degrees it drops below 0.005 degree after
        ' nine halvings. StallFlag caps the climb at 30 passes if lift keeps rising.
        While (Math.Abs(Slope) > (0.005 * Degree)) And (StallFlag < 30)

            StallFlag = StallFlag + 1

            Alpha(Num_Alpha, 0) = Alpha(Num_Alpha, 0) + Slope

            Inviscid(Num_Alpha, 0)

            Viscous(Num_Alpha, 0)

            Critical_Mach_Exceeded = False

            If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(Num_Alpha, 0, Critical_Mach_Exceeded)

            Lift_Pitch_Correction(Num_Alpha, 0)

            ' Speed is only recomputed for positive lift, since the square root needs a positive,
            ' non-zero lift coefficient.
            If Lift_Coef(Num_Alpha, 0) > 0 Then

                Free_Stream(Num_Alpha, 0) = (GrossWeight / (0.5 * Rho * WingArea * Lift_Coef(Num_Alpha, 0))) ^ 0.5

                Reynolds(Num_Alpha, 0) = Free_Stream(Num_Alpha, 0) * Rho * Chord(0) / Viscosity

            End If

            If Lift_Coef(Num_Alpha, 0) < New_Lift_Coef Then

                ' On a drop the angle backs off two steps, not one, before the step is halved. The
                ' next pass then moves forward from below the previous point.
                Alpha(Num_Alpha, 0) = Alpha(Num_Alpha, 0) - (2 * Slope)

                Slope = Slope / 2

                Inviscid(Num_Alpha, 0)

                Viscous(Num_Alpha, 0)

                Critical_Mach_Exceeded = False

                If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(Num_Alpha, 0, Critical_Mach_Exceeded)

                If Lift_Coef(Num_Alpha, 0) > 0 Then

                    Lift_Pitch_Correction(Num_Alpha, 0)

                    Free_Stream(Num_Alpha, 0) = (GrossWeight / (0.5 * Rho * WingArea * Lift_Coef(Num_Alpha, 0))) ^ 0.5

                    Reynolds(Num_Alpha, 0) = Free_Stream(Num_Alpha, 0) * Rho * Chord(0) / Viscosity

                End If

            End If

            ' Holds the latest lift so the next pass can tell whether lift is still rising.
            New_Lift_Coef = Lift_Coef(Num_Alpha, 0)

        End While

        ' Only the flag from the last pass is reported. Earlier passes clear it before each
        ' compressibility call.
        If Critical_Mach_Exceeded Then

            MsgBox("Critical Mach exceeded at the minimum airspeed." + Chr(13) + Chr(10) + "Compressibility effects are not calculated for" + Chr(13) + Chr(10) + "Airfoil " & Header(0) & Chr(13) & Chr(10) + "at " & FormatNumber(Alpha(Num_Alpha, 0) / Degree, 2) & " degree Angle of Attack.")

            Critical_Mach_Flag(Num_Alpha, 0) = True

        End If

        ' The angles of attack for the tip and MAC are calculated using a realtive
        ' amount of washout based on the percent of the semi-span for each of the
        ' respective section.

        Alpha(Num_Alpha, 1) = Alpha(Num_Alpha, 0) - Washout(1) + Washout(0)

        Alpha(Num_Alpha, 2) = Alpha(Num_Alpha, 0) - Washout(2) + Washout(0)

        ' The free stream velocity is the same for all segments of the wing.

        For i = 1 To 2

            ' Speed is shared by all sections. Reynolds number differs only through the chord.
            Free_Stream(Num_Alpha, i) = Free_Stream(Num_Alpha, 0)

            Reynolds(Num_Alpha, i) = Free_Stream(Num_Alpha, i) * Rho * Chord(i) / Viscosity

        Next i

        ' At this point the maximum and minimum airspeeds have been determined. The Slope is
        ' calculated and the step to the next data point becomes this amount.

        Slope = (Alpha(Num_Alpha, 0) - Alpha(0, 0)) / (Num_Alpha)

        Slope = (Lift_Coef(Num_Alpha, 0) - Lift_Coef(0, 0)) / Slope

        ' Set up the remainder of the data for the lower aispeeds.

        StallFlag = 1

        ' Fills rows 1 to Num_Alpha - 1 at equal angle steps between the maximum-speed row (0) and
        ' the stall row (Num_Alpha).
        While StallFlag < Num_Alpha

            UpdateProgress("Finding Root Remainder", StallFlag + 1, Num_Alpha + 1)

            For i = 0 To 2

                Alpha(StallFlag, i) = Alpha((StallFlag - 1), i) + (Alpha(Num_Alpha, 0) - Alpha(0, 0)) / Num_Alpha

            Next i

            ' Seeded at 1 so the convergence loop runs at least once. It then holds the change in
            ' lift between iterations.
            Old_Lift_Coef = 1

            j = 0

            ' Predicted lift for this row, taken from the previous row plus the current slope
            ' times one angle step.
            New_Lift_Coef = Lift_Coef(StallFlag - 1, 0) + Slope * (Alpha(Num_Alpha, 0) - Alpha(0, 0)) / Num_Alpha

            ' Speed depends on lift and lift depends on Reynolds number through speed. The loop
            ' alternates until lift changes by less than 0.0001, or for at most 10 passes.
            While Math.Abs(Old_Lift_Coef) > 0.0001 And j < 10

                j = j + 1

                Free_Stream(StallFlag, 0) = (GrossWeight / (0.5 * Rho * WingArea * New_Lift_Coef)) ^ 0.5

                Reynolds(StallFlag, 0) = Free_Stream(StallFlag, 0) * Rho * Chord(0) / Viscosity

                ' Check to see if the lift coefficient is the same as the previous value

                Inviscid(StallFlag, 0)

                Viscous(StallFlag, 0)

                Critical_Mach_Exceeded = False

                If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(StallFlag, 0, Critical_Mach_Exceeded)

                ' The correction is applied only to rows with positive lift.
                If Lift_Coef(StallFlag, 0) > 0 Then Lift_Pitch_Correction(StallFlag, 0)

                Old_Lift_Coef = New_Lift_Coef - Lift_Coef(StallFlag, 0)

                New_Lift_Coef = Lift_Coef(StallFlag, 0)

            End While

            If Critical_Mach_Exceeded Then

                MsgBox("Critical Mach exceeded." + Chr(13) + Chr(10) + "Compressibility effects are not calculated for" + Chr(13) + Chr(10) + "Airfoil " & Header(0) & Chr(13) & Chr(10) + "at " & FormatNumber(Alpha(StallFlag, 0) / Degree, 2) & " degree Angle of Attack.")

                Critical_Mach_Flag(StallFlag, 0) = True

            End If

            ' At this point the lift is almost the same for the present and previous
            ' value.  This value will become the present lift coefficient

            Slope = (Lift_Coef(StallFlag, 0) - Lift_Coef(StallFlag - 1, 0)) / (Alpha(Num_Alpha, 0) - Alpha(0, 0)) * Num_Alpha

            ' The free stream velocity is the same for all segments of the wing.

            For i = 1 To 2

                Free_Stream(StallFlag, i) = Free_Stream(StallFlag, 0)

                Reynolds(StallFlag, i) = Free_Stream(StallFlag, i) * Rho * Chord(i) / Viscosity

            Next i

            StallFlag = StallFlag + 1

        End While

        ' MAC and tip are evaluated at the angles and speeds already set for each row.
        For i = 1 To 2

            If i = 1 Then SurfaceCode = "MAC" Else SurfaceCode = "Tip"

            Panel_Setup(i)

            If ErrorFlag Then

                Foil_Data_Count(i) = 0

                Exit Sub

            Else

                Matrix_Setup(i)

            End If

            ' Use the following equations to interpolate between
            ' points to determine the length of the laminar flow
            ' region on the upper and lower surfaces. This value
            ' will be needed to determine the skin drag on the
            ' wing.

            If Lower_LaminarTurbulent_Transition = 1 Then

                Lower_LaminarTurbulent_Transition_Length(i) = 0

            Else

                j = 2

                While (Air_Foil_Profile_X(j, i) > Chord(i) * (Lower_LaminarTurbulent_Transition - 0.5))

                    j = j + 1

                End While

                Lower_LaminarTurbulent_Transition_Length(i) = Airfoil_Surface(j, i) - ((Airfoil_Surface(j, i) - Airfoil_Surface(j - 1, i)) * (Air_Foil_Profile_X(j, i) - Chord(i) * (Lower_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(j, i) - Air_Foil_Profile_X(j - 1, i)))

            End If

            If Upper_LaminarTurbulent_Transition = 1 Then

                Upper_LaminarTurbulent_Transition_Length(i) = Airfoil_Surface((2 * Foil_Data_Count(i)) - 1, i)

            Else

                j = (2 * Foil_Data_Count(i)) - 1

                While (Air_Foil_Profile_X(j, i) > Chord(i) * (Upper_LaminarTurbulent_Transition - 0.5))

                    j = j - 1

                End While

                Upper_LaminarTurbulent_Transition_Length(i) = Airfoil_Surface(j, i) - ((Airfoil_Surface(j, i) - Airfoil_Surface(j + 1, i)) * (Air_Foil_Profile_X(j, i) - Chord(i) * (Upper_LaminarTurbulent_Transition - 0.5)) / (Air_Foil_Profile_X(j, i) - Air_Foil_Profile_X(j + 1, i)))

            End If

            ProgressBarControl.ProgressBar.Value = 0

            For j = 0 To Num_Alpha

                UpdateProgress(SurfaceCode, j + 1, Num_Alpha + 1)

                Inviscid(j, i)

                Viscous(j, i)

                Critical_Mach_Exceeded = False

                If mnuKarmanTsien.Checked = True Then Calculate_Karman_Tsien_Compressibility(j, i, Critical_Mach_Exceeded)

                If Critical_Mach_Exceeded Then

                    MsgBox("Critical Mach exceeded." + Chr(13) + Chr(10) + "Compressibility effects are not calculated for" + Chr(13) + Chr(10) + "Airfoil " & Header(i) & Chr(13) & Chr(10) + "at " & FormatNumber(Alpha(j, i) / Degree, 2) & " degree Angle of Attack.")

                    Critical_Mach_Flag(j, i) = True

                End If

            Next j

            ' Once the base lift coefficients have been established, the following
            ' calculations the zero lift coefficent and the location of the aerodynamic
            ' center. This information and the wash out are used to establish the
            ' base lift coefficients for the viscous plots.

            Calculated_Zero_Lift(i)

            Aerodynamic_Center(i)

            For j = 0 To Num_Alpha

                Lift_Pitch_Correction(j, i)

            Next j

        Next i

        ' Copy the root angles of attack to the other elements of the wing.

        For j = 0 To Num_Alpha

            For i = 1 To 2

                ' From here all three columns hold the root angle, replacing the washout-shifted
                ' angles used for MAC and tip above.
                Alpha(j, i) = Alpha(j, 0)

            Next i

        Next j

        ProgressBarControl.Visible = False

        Me.Refresh()

        ' A_O_A keeps the root angle at maximum airspeed.
        A_O_A = Alpha(0, 0)

        Exit Sub

ErrHandler:

        MsgBox("It is not possible to complete the wing simulation with" & Chr(13) & Chr(10) & "this configuration. Calculations will continue using the" & Chr(13) & Chr(10) & "Reynolds Number of the Root airfoil at the maximum" & Chr(13) & Chr(10) & "airspeed and no washout.")

        ' The fallback treats the whole wing as the root section at MaxSpeed.
        Chord(1) = Chord(0)

        Chord(2) = Chord(0)

        For j = 0 To Num_Alpha

            For i = 0 To 2

                Reynolds(j, i) = Reynolds(0, 0)

                Free_Stream(j, i) = MaxSpeed

            Next i

            Alpha(j, 1) = Alpha(j, 0)

            Alpha(j, 2) = Alpha(j, 0)

        Next j

        ' Calls the menu handler directly to show the viscous results with the fallback data.
        mnuViscous_Click(mnuViscous, New EventArgs)

    End Sub

End Class
