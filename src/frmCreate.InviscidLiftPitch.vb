Partial Friend Class frmCreate
    Inherits System.Windows.Forms.Form

    Private Sub Inviscid_Lift_Pitch()

        On Error GoTo ErrorHandler

        'CREATE AN INVISCID FUNCTION WHICH USES PURE POTENTIAL THEORY
        'ASSUMING THAT PRESSURE IS AT ITS MINIMUM ON A MAXIMUM VELOCITY SURFACE
        'THAT IMPLIES THAT SOME LEVEL OF NEGATIVE PRESSURE EXISTS ON THE MAXIMUM VELOCITY SURFACE

        'THE INVISCID ASSUMPTION THAT VELOCITY IS HIGHER ON THE TOP IMPLIES LOWER PRESSURE
        'AND THAT LOWER PRESSURE IMPLIES MORE LIFT AND ALSO MORE NOSE-DOWN PITCH MOMENT
        'THIS IDEA HAS ORIGINAL ORIGINS IN BERNOULLI
        'AND WAS LATER QUANTIFIED USING DIRECT VELOCITY MEASURE IDEAS MINORS FROM WHICH
        'VON MISES DERIVED QUANTIFIED LIFT AND PITCH EQUATIONS OF INVISCID VARIETY INSPIRED BY KUTTA

        'IF V IS SO GREAT THEN P IS SO LOW

        Dim INV_LIFT As Double, INV_PITCH As Double
        Dim dV As Double, dINVLIFT As Double
        Dim NX As Double, NY As Double
        Dim CROSS As Double
        Dim REFER_X As Double, REFER_Y As Double

        REFER_X = 0.25
        REFER_Y = 0

        INV_LIFT = 0
        INV_PITCH = 0

        Dim DATA_POINTS_COUNT As Integer
        ' Each step reads points i and i + 1, so the loop stops one point short. With fewer than
        ' two points, both totals stay zero.
        For DATA_POINTS_COUNT = 1 To Foil_Data_Count(Airfoil) - 1

            Dim V1_ As Double, V2_ As Double
            ' Each speed is scaled by a ratio of cosines for the current angle. At A_O_A = 0 the
            ' ratio is 1, so V is used unchanged.
            V1_ = V(DATA_POINTS_COUNT) * Math.Abs(Math.Cos(0.5 * Circle_Theta(DATA_POINTS_COUNT) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos(0.5 * Circle_Theta(DATA_POINTS_COUNT) - Alpha_Zero(Airfoil)))
            V2_ = V(DATA_POINTS_COUNT + 1) * Math.Abs(Math.Cos(0.5 * Circle_Theta(DATA_POINTS_COUNT + 1) - A_O_A - Alpha_Zero(Airfoil)) / Math.Cos(0.5 * Circle_Theta(DATA_POINTS_COUNT + 1) - Alpha_Zero(Airfoil)))
            ' The mean of the panel's two end speeds is used, so a mean of 1.2 gives 1 - 1.44 =
            ' -0.44, a suction.
            dV = 1 - (0.5 * (V1_ + V2_)) ^ 2 'USING POINT SPEED ^2

            Dim AT_RX As Double, AT_RY As Double
            ' Both values are point x positions projected on the flow direction, so their
            ' difference is the panel's length along the wind.
            AT_RX = X_Data(DATA_POINTS_COUNT) * Math.Cos(A_O_A) + Y_Data(DATA_POINTS_COUNT) * Math.Sin(A_O_A)
            AT_RY = X_Data(DATA_POINTS_COUNT + 1) * Math.Cos(A_O_A) + Y_Data(DATA_POINTS_COUNT + 1) * Math.Sin(A_O_A)

            'LIFT
            dINVLIFT = (AT_RX - AT_RY) 'LIFT SHOULD BE UPWARDS
            'THE SIGN OF THIS RESULT SHOULD BE WATCHED
            INV_LIFT += dV * dINVLIFT

            'PITCH
            'USE THE X_DATA & Y_DATA VECTOR VALUES
            'THE SIGN OF THIS RESULT SHOULD BE WATCHED
            NX = X_Data(DATA_POINTS_COUNT) - X_Data(DATA_POINTS_COUNT + 1)
            NY = Y_Data(DATA_POINTS_COUNT) - Y_Data(DATA_POINTS_COUNT + 1)
            CROSS = (0.5 * (X_Data(DATA_POINTS_COUNT) + X_Data(DATA_POINTS_COUNT + 1)) - REFER_X) * NX + (0.5 * (Y_Data(DATA_POINTS_COUNT) + Y_Data(DATA_POINTS_COUNT + 1)) - REFER_Y) * NY

            INV_PITCH -= dV * CROSS

            'INVISCID PITCH JUST ON NORMAL FORCE PITCH
            'MEASURED FROM THE REFERENCE POINT AT QUARTER CHORD

        Next DATA_POINTS_COUNT

        ' The angle correction is skipped when the summed lift is zero.
        If Not (INV_LIFT = 0) Then
            INV_LIFT += Pi * A_O_A * INV_PITCH
        End If

    'THE ABOVE ASSOCIATES LIFT AND PITCH TO LENGTHS AND AREAS IN THE PLAN VIEW
    'THE BIG PROBLEM WITH THIS INVISCID LOGIC IS THE KNOWN INADEQUACIES WITH EXTREME LOW PRESSURES
    'PREDICTED COMBINED WITH THE UNBOUNDED LOWER LIMIT SURFACE PRESSURES WHICH OCCUR AT SUPPER SONIC BOUNDARIES
    'BUT IGNORING THE SOLID BLOCKAGE OCCURING DUE TO FLOW VELOCITIES FASTER THAN SOUND
    'ALSO ODD AND UNREALISTIC PITCHING MOMENTS OCCUR WITH HIGH AOA
    'AS LIFT SHIFTS TO THE LEADING EDGE AREA

        Lift.Text = "Lift Coef" & vbCrLf & FormatNumber(-INV_LIFT, 3)
        Pitch.Text = "Pitch Mom" & vbCrLf & FormatNumber(-INV_PITCH, 3)

        ' This exit keeps a normal run out of the handler.
        Exit Sub

ErrorHandler:
        ' The labels keep their old text when an error lands here.
        SaveAllCreationParametersOnError("Inviscid_Lift_Pitch")

    End Sub
End Class
