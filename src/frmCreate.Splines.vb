' Builds and evaluates clamped cubic splines of dX_dTheta or dY_dTheta against Circle_Theta, and
' integrates Q_Temp over Angle_Temp with a natural cubic spline.
' Clamped_Spline_Coefficients_Create must run first for a given Variable, since Spline_Fit_Create
' reads the second derivatives it leaves in dX_Coef or dY_Coef. Arrays are used from index 1 to N,
' with Circle_Theta and Angle_Temp taken as increasing. A Variable other than "dX_dTheta" selects
' the dY arrays. Errors go to parameter-saving routines instead of being raised.
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Solves the tridiagonal system for spline second derivatives with end slopes Yp1 and Ypn; N
    ''' must be at least 2, and U holds the result at the end.
    ''' </summary>
    Private Sub Clamped_Spline_Coefficients_Create(ByRef N As Integer, _
                                                       ByRef Yp1 As Double, ByRef Ypn As Double, ByRef Variable As String)

        Dim I As Integer
        Dim P, QN, Sig, Un As Double
        Dim U(), Y(), Y2() As Double
        ReDim Y2(N), Y(N)

        ReDim U(N)

        On Error GoTo ErrorHandler

        If Variable = "dX_dTheta" Then
            For I = 1 To N
                Y(I) = dX_dTheta(I)
            Next I
        Else
            For I = 1 To N
                Y(I) = dY_dTheta(I)
            Next I
        End If

        'This is to create second-derivatives of the x and y coords. with respect
        'to theta-body for cubic-spline interpolation of all other points but
        'also returns coefficients for the spline curve through all the points, U.
        'From this, the new XY coordinates, at incremental theta are commputed with:
        'Spline_Fit.

        U(1) = -0.5
        ' In the forward sweep, U keeps the elimination factors and Y2 the reduced right-hand
        ' sides, the reverse of their final roles.
        Y2(1) = 3 / (Circle_Theta(2) - Circle_Theta(1)) * ((Y(2) - Y(1)) / (Circle_Theta(2) - Circle_Theta(1)) - Yp1)

        For I = 2 To N - 1
            Sig = (Circle_Theta(I) - Circle_Theta(I - 1)) / (Circle_Theta(I + 1) - Circle_Theta(I - 1))
            P = Sig * U(I - 1) + 2
            U(I) = (Sig - 1) / P
            Y2(I) = (6 * ((Y(I + 1) - Y(I)) / (Circle_Theta(I + 1) - Circle_Theta(I)) - (Y(I) - Y(I - 1)) / (Circle_Theta(I) - Circle_Theta(I - 1))) / (Circle_Theta(I + 1) - Circle_Theta(I - 1)) - Sig * Y2(I - 1)) / P
        Next I

        QN = 0.5
        Un = 3 / (Circle_Theta(N) - Circle_Theta(N - 1)) * (Ypn - (Y(N) - Y(N - 1)) / (Circle_Theta(N) - Circle_Theta(N - 1)))
        ' The last row folds in the Ypn end slope before back-substitution.
        U(N) = (Un - QN * Y2(N - 1)) / (QN * U(N - 1) + 1)

        ' Back-substitution turns U into the second derivatives, each found from the one above it.
        For I = N - 1 To 1 Step -1
            U(I) = U(I) * U(I + 1) + Y2(I)
        Next I

        If Variable = "dX_dTheta" Then
            For I = 1 To N
                dX_Coef(I) = U(I)
            Next I
        Else
            For I = 1 To N
                dY_Coef(I) = U(I)
            Next I
        End If

        Exit Sub

ErrorHandler: 
        Call Form1.SaveAllParametersOnError("frmCreate.Clamped_Spline_Coefficients_Create")

    End Sub


    Private Function Spline_Fit_Create(ByRef N As Integer, ByRef X As Double, ByRef Variable As String) As Double

        Dim H, B, A As Double
        Dim Y2(), Y() As Double
        Dim K, Khi, Klo As Integer

        ReDim Y(N), Y2(N)

        On Error GoTo ErrorHandler

        If Variable = "dX_dTheta" Then
            For K = 1 To N
                Y(K) = dX_dTheta(K)
                Y2(K) = dX_Coef(K)
            Next K
        Else
            For K = 1 To N
                Y(K) = dY_dTheta(K)
                Y2(K) = dY_Coef(K)
            Next K
        End If

        Klo = 1
        Khi = N

        ' Bisection assumes ascending Circle_Theta. For example, with N=5 and X between points 3
        ' and 4, it tries K=3 and then K=4, ending with Klo=3 and Khi=4. An X outside the range
        ' extrapolates from the end interval.
        Do While (Khi - Klo) > 1
            K = CInt((Khi + Klo) / 2)
            If (Circle_Theta(K) > X) Then
                Khi = K
            Else
                Klo = K
            End If
        Loop

        H = Circle_Theta(Khi) - Circle_Theta(Klo)

        A = (Circle_Theta(Khi) - X) / H
        B = (X - Circle_Theta(Klo)) / H

        ' A and B are linear weights that sum to 1, and the cubic term is zero at both knots.
        Spline_Fit_Create = A * Y(Klo) + B * Y(Khi) + ((A ^ 3 - A) * Y2(Klo) + (B ^ 3 - B) * Y2(Khi)) * (H ^ 2) / 6

        Exit Function

ErrorHandler: 
        Call Form1.SaveAllParametersOnError("frmCreate.Spline_Fit_Create")
        ' The function then returns 0, and ErrorFlag marks that result as invalid.
        ErrorFlag = True

    End Function

    Private Sub Spline_Integration(ByRef N As Integer, ByRef Sum As Double)

        Dim X(), B(), Coef() As Double
        Dim I, Iter As Integer
        Dim X_Ave, Alpha, _
            Alpha_Diff, X_Error, X_Iter_Diff, _
            X_Diff, Xn, Xp, Yn, Yp As Double


        ReDim X(N)
        ReDim B(N - 1)
        ReDim Coef(N - 1)

        On Error GoTo ErrorHandler

        ' Each row of the natural-spline system is divided by twice the span of its two intervals,
        ' so X(I) has weight 1 and its neighbours have weights Coef(I) and 0.5-Coef(I), with B(I)
        ' on the right side. The starting X(I) is two thirds of B(I).
        For I = 2 To N - 1
            Xn = Angle_Temp(I)
            Xp = Angle_Temp(I - 1)
            X_Diff = Angle_Temp(I + 1)
            Yn = Q_Temp(I)
            Yp = Q_Temp(I - 1)
            Alpha_Diff = Q_Temp(I + 1)

            X_Iter_Diff = Xn - Xp

            X_Ave = X_Diff - Xp
            Coef(I) = 0.5 * X_Iter_Diff / X_Ave
            X_Error = ((Alpha_Diff - Yn) / (X_Diff - Xn) - (Yn - Yp) / X_Iter_Diff) / X_Ave
            X(I) = 2 * X_Error
            B(I) = 3 * X_Error
        Next I

        ' Zero second derivatives at both ends make this a natural spline.
        X(1) = 0.0#
        X(N) = 0.0#
        ' The over-relaxation factor is about 1.07. Updates are made in place, so each new X(I-1)
        ' already feeds the same sweep.
        Alpha = 8 - 4 * System.Math.Sqrt(3.0#)

        Iter = 0

        Do
            X_Error = 0

            Iter = Iter + 1
            For I = 2 To N - 1
                X_Diff = Alpha * (-X(I) - Coef(I) * X(I - 1) - (0.5 - Coef(I)) * X(I + 1) + B(I))
                Alpha_Diff = System.Math.Abs(X_Diff)
                If Alpha_Diff > X_Error Then X_Error = Alpha_Diff

                X(I) = X(I) + X_Diff
            Next I
        Loop Until (X_Error < 0.0000001) Or (Iter > 20)

        Sum = 0

        For I = 1 To N - 1
            X_Diff = Angle_Temp(I + 1) - Angle_Temp(I)

            ' Each interval adds its trapezoid area minus a cubic correction of h^3/24 times the
            ' sum of its end second derivatives.
            Sum = Sum + 1 / 2 * X_Diff * (Q_Temp(I) + Q_Temp(I + 1)) - (1 / 24) * (X_Diff ^ 3) * (X(I) + X(I + 1))
        Next I

        Exit Sub

ErrorHandler: 
        Call SaveAllCreationParametersOnError("Spline_Integration")

    End Sub

End Class
