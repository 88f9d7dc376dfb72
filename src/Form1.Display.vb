Imports System.Math
Imports Microsoft.Win32
Imports System.Security.Permissions

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


    Private Function Interpolate_2(ByRef I As Integer, ByRef Airfoil As Integer, ByRef Parameter As String) As Double
        '***************************************************************************
        'This function interpolates between the known variables at discrete angles
        'of attack to find the property at the current angle of attack
        '***************************************************************************
        Dim N_Alpha As Integer
        On Error GoTo AllErrors

        N_Alpha = 0


        ' Alpha(0..Num_Alpha, Airfoil) must be ascending and strictly increasing. Angles outside
        ' that range return the end value instead of extrapolating.
        If A_O_A < Alpha(N_Alpha, Airfoil) Then
            'This checks if the angle of attack is below the smallest alpha
            If Parameter = "Press_Coef" Then Return Press_Coef(I, N_Alpha, Airfoil)
            If Parameter = "Velocity" Then Return Velocity(I, N_Alpha, Airfoil)
            If Parameter = "Gamma" Then Return Gamma(I, N_Alpha, Airfoil)
            If Parameter = "Boundary_Thickness" Then Return Boundary_Thickness(I, N_Alpha, Airfoil)

        ElseIf A_O_A > Alpha(Num_Alpha, Airfoil) Then
            'This checks if the angle of attack is above the largest alpha
            If Parameter = "Press_Coef" Then Return Press_Coef(I, Num_Alpha, Airfoil)
            If Parameter = "Velocity" Then Return Velocity(I, Num_Alpha, Airfoil)
            If Parameter = "Gamma" Then Return Gamma(I, Num_Alpha, Airfoil)
            If Parameter = "Boundary_Thickness" Then Return Boundary_Thickness(I, Num_Alpha, Airfoil)

        Else
            'This does the interpolation
            If Abs(A_O_A - Alpha(N_Alpha, Airfoil)) < 0.00001 * Degree Then GoTo GotoNAlpha
            N_Alpha = 1
            ' This stops at the first Alpha not below A_O_A. It always ends by Num_Alpha because
            ' larger angles were handled above.
            While A_O_A > Alpha(N_Alpha, Airfoil)
                N_Alpha = N_Alpha + 1
            End While
            If Parameter = "Press_Coef" Then
                ' Linear interpolation. For example, Alpha 2° and 4° with values 0.4 and 0.8 at
                ' A_O_A 3° gives 0.4 + 0.4·(1/2) = 0.6.
                Return Press_Coef(I, N_Alpha - 1, Airfoil) + (Press_Coef(I, N_Alpha, Airfoil) - Press_Coef(I, N_Alpha - 1, Airfoil)) * (A_O_A - Alpha(N_Alpha - 1, Airfoil)) / (Alpha(N_Alpha, Airfoil) - Alpha(N_Alpha - 1, Airfoil))
            End If
            If Parameter = "Velocity" Then
                Return Velocity(I, N_Alpha - 1, Airfoil) + (Velocity(I, N_Alpha, Airfoil) - Velocity(I, N_Alpha - 1, Airfoil)) * (A_O_A - Alpha(N_Alpha - 1, Airfoil)) / (Alpha(N_Alpha, Airfoil) - Alpha(N_Alpha - 1, Airfoil))
            End If
            If Parameter = "Gamma" Then
                Return Gamma(I, N_Alpha - 1, Airfoil) + (Gamma(I, N_Alpha, Airfoil) - Gamma(I, N_Alpha - 1, Airfoil)) * (A_O_A - Alpha(N_Alpha - 1, Airfoil)) / (Alpha(N_Alpha, Airfoil) - Alpha(N_Alpha - 1, Airfoil))
            End If
            If Parameter = "Boundary_Thickness" Then
                Return Boundary_Thickness(I, N_Alpha - 1, Airfoil) + (Boundary_Thickness(I, N_Alpha, Airfoil) - Boundary_Thickness(I, N_Alpha - 1, Airfoil)) * (A_O_A - Alpha(N_Alpha - 1, Airfoil)) / (Alpha(N_Alpha, Airfoil) - Alpha(N_Alpha - 1, Airfoil))
            End If
        End If
        ' A Parameter string matching none of the four names falls through here and returns 0. So
        ' does any error, after SaveAllParametersOnError.
        Exit Function

GotoNAlpha:
        If Parameter = "Press_Coef" Then Return Press_Coef(I, N_Alpha, Airfoil)
        If Parameter = "Velocity" Then Return Velocity(I, N_Alpha, Airfoil)
        If Parameter = "Gamma" Then Return Gamma(I, N_Alpha, Airfoil)
        If Parameter = "Boundary_Thickness" Then Return Boundary_Thickness(I, N_Alpha, Airfoil)
        Exit Function

AllErrors:
        SaveAllParametersOnError("Interpolate_2")

    End Function

    ''' <summary>
    ''' Crout LU decomposition with scaled partial pivoting that also solves An·x = RHS. An is left
    ''' untouched and the solution is left in Ga. Ier is 1 when a row is all zeros or the final
    ''' diagonal is zero.
    ''' </summary>
    Public Sub LUDecomposition(ByRef N As Integer, ByRef Ier As Integer)
        '**************************************************************************
        '         SUBROUTINE DEC(N,NP,NDim,A,IP,D,Ier)
        '          IMPLICIT REAL*8(A-H,O-Z)
        '     DIMENSION IP(10),A(10,10),SCALES(10)
        '**************************************************************************
        'This subroutine decomposes measured integral equation coefficients and results are 
        'saved for use with Gauss elimination.
        'N  order of matrix
        'NP  physical dimension of A
        '        NDim=Dimension of A
        'A  coefficient matrix
        'IP  pivot vector
        'D  +1 or -1 depending on whether the row was swapped an even or odd
        'number of times
        'Ier  0 for successful completion; non-zero for error
        '**************************************************************************
        Dim N_Iterate, Pivot_Row, I, J, K, L As Integer
        Dim Pivot_Element, D, Tiny, T, AbsT As Double
        Dim Scales(N) As Integer
        Dim A_Matrix(N, N) As Double
        Dim Row_Scale_Factor(N) As Double
        On Error GoTo AllErrors

        'COPY An INTO A_Matrix SO THAT An CAN BE RECOVERED AFTER A_Matrix IS MODIFIED DURING THE DECOMPOSITION.
        'ALSO SAVE BN VECTOR SO THAT IT CAN BE REARRANGED (GA) DUE TO PIVOTING.
        For I = 1 To N
            Ga(I) = RHS(I)
            For J = 1 To N
                A_Matrix(I, J) = An(I, J)
            Next J
        Next I

        'SET TINY TO A SMALL FLOATING POINT NUMBER WHICH WILL ONLY BE SUBSTITUTED 
        'FOR A DIAGONAL ELEMENT OF A_Matrix THAT IS EXACTLY ZERO.
        Tiny = 0.00000000000000000001#
        D = 1
        For I = 1 To N
            Pivot_Element = 0.0#
            For J = 1 To N
                If Abs(A_Matrix(I, J)) > Pivot_Element Then Pivot_Element = Abs(A_Matrix(I, J))
            Next J
            If Pivot_Element = 0.0# Then
                ' No nonzero PE
                Ier = 1
                Exit Sub
            End If
            ' Implicit scaling: each row is weighed by 1/(largest magnitude in it). For example, a
            ' row with largest entry 4 gets factor 0.25, so rows with large coefficients do not
            ' win the pivot choice on size alone.
            Row_Scale_Factor(I) = 1.0# / Pivot_Element
        Next I
        For J = 1 To N
            If J > 1 Then
                For I = 1 To J - 1
                    T = A_Matrix(I, J)
                    If I > 1 Then
                        For K = 1 To I - 1
                            T = T - A_Matrix(I, K) * A_Matrix(K, J)
                        Next K
                        A_Matrix(I, J) = T
                    End If
                Next I

            End If
            Pivot_Element = 0.0#
            For I = J To N
                T = A_Matrix(I, J)
                If J > 1 Then
                    For K = 1 To J - 1
                        T = T - A_Matrix(I, K) * A_Matrix(K, J)
                    Next K
                    A_Matrix(I, J) = T
                End If
                AbsT = Row_Scale_Factor(I) * Abs(T)
                ' With >=, a tie goes to the lowest row among equal scaled candidates.
                If AbsT >= Pivot_Element Then
                    Pivot_Row = I
                    Pivot_Element = AbsT
                End If
            Next I
            If Not J = Pivot_Row Then
                For K = 1 To N
                    T = A_Matrix(Pivot_Row, K)
                    A_Matrix(Pivot_Row, K) = A_Matrix(J, K)
                    A_Matrix(J, K) = T
                Next K
                D = -D
                ' Only the pivot row inherits row J's scale factor, because later pivot searches
                ' start at J+1 and never read row J's factor again.
                Row_Scale_Factor(Pivot_Row) = Row_Scale_Factor(J)
            End If
            ' Scales is the pivot vector: Scales(J) is the row swapped into position J. Forward
            ' substitution replays the same swaps on Ga in the same order.
            Scales(J) = Pivot_Row
            If Not J = N Then
                ' The Tiny substitution applies only above the last column. A zero in
                ' A_Matrix(N,N) is caught in back substitution and returns Ier = 1.
                If A_Matrix(J, J) = 0.0# Then A_Matrix(J, J) = Tiny
                T = 1.0# / A_Matrix(J, J)
                For I = J + 1 To N
                    A_Matrix(I, J) = A_Matrix(I, J) * T
                Next I
            End If
        Next J
        'NOW PERFORM THE FORWARD SUBSTITUTION.  THE SAME STEPS WILL BE PERFORMED TO THE B
        ' VECTOR AS WERE PERFORMED TO THE "A" MATRIX IN FROMING TEH LU DECOMPOSITION.
        ' FIRST TAKE THE CASE WHERE THE FIRST NON-ZERO ELEMENT IS ALREADY KNOWN.
        '*********************************************************************
        N_Iterate = 0
        For I = 1 To N
            Pivot_Row = Scales(I)
            T = Ga(Pivot_Row)
            Ga(Pivot_Row) = Ga(I)
            ' N_Iterate is the index of the first nonzero of the permuted right-hand side. Terms
            ' before it are all zero, so the sum starts there.
            If N_Iterate <> 0 Then
                For J = N_Iterate To I - 1
                    T = T - A_Matrix(I, J) * Ga(J)
                Next J
            ElseIf Not T = 0.0# Then
                N_Iterate = I
            End If
            Ga(I) = T
        Next I
        For I = N To 1 Step -1
            T = Ga(I)
            If I < N Then
                For J = I + 1 To N
                    T = T - A_Matrix(I, J) * Ga(J)
                Next J

            End If
            If A_Matrix(I, I) = 0.0# Then
                Ier = 1
                Exit Sub
            End If
            Ga(I) = T / A_Matrix(I, I)
        Next I
        Ier = 0
        Exit Sub

AllErrors:
        SaveAllParametersOnError("LUDecomposition")

    End Sub

    Public Sub Display()
        '*************************************************************************************************************
        'This subroutine displays the streamlines, pressures, flows or circulations 
        'depending on which option is selected in the menu.
        '*************************************************************************************************************
        Dim MyBrush As Brush
        Dim bmp As Bitmap
        Dim contxt As BufferedGraphicsContext
        Dim doubleBuffer As BufferedGraphics
        Dim targetGraphics As Graphics

        On Error GoTo AllErrors
        MyBrush = New SolidBrush(Color.White)
        ' (re)create the context, dims any Graphics object 
        ' obtained from it, including bufferedG1/2
        ' and its related window device from which it was dimmed
        contxt = BufferedGraphicsManager.Current
        ' The whole picture is composed off-screen and shown with one Render, so partial drawing
        ' is never visible.
        targetGraphics = Big_Picture.CreateGraphics
        doubleBuffer = contxt.Allocate(targetGraphics, Big_Picture.DisplayRectangle)
        ' lines below will write to backbuffer (bufferedG1)
        doubleBuffer.Graphics.FillRectangle(MyBrush, New Rectangle(0, 0, Big_Picture.Width, Big_Picture.Height)) 'Sets the background color to white
        Display_Header(doubleBuffer)

        If mnuGraphBoundary.Checked = True Then
            'Draw Boundary Layer
            Scale_Adjust_Bar.Value = CInt(Str(1 + (Boundary_Scale - 1) * 1999 / 2))
            ' Scale_Factor and Center_X/Y are shared fields rewritten by every branch. After this
            ' sub they hold the layout of the last plot drawn.
            Scale_Factor = 0.95 * Big_Picture.Width
            Center_X = 0.5 * Big_Picture.Width
            Center_Y = Center_Y_Boundary * Big_Picture.Height
            Boundary_Draw(doubleBuffer)
            Airfoil_Draw(A_O_A, doubleBuffer)
        End If

        If mnuGraphPressure.Checked = True Then
            'Draw Pressure
            Scale_Adjust_Bar.Value = CInt(Str(2001 - (Press_Scale - 5) * 2000 / 170))
            Scale_Factor = 0.7 * Big_Picture.Width
            Center_X = 0.6 * Big_Picture.Width
            Center_Y = Center_Y_PressureGamma * Big_Picture.Height
            Pressure_Draw(doubleBuffer)
            Airfoil_Draw(A_O_A, doubleBuffer)
        End If

        If mnuGraphPressure2.Checked = True Then
            'Draw Pressure2
            Scale_Adjust_Bar.Value = CInt(Str(4 * (Press_Scale2 - 150)))
            Scale_Factor = 0.95 * Big_Picture.Width
            Center_X = 0.5 * Big_Picture.Width
            Center_Y = Center_Y_Velocity * Big_Picture.Height
            Pressure_Draw2(doubleBuffer)
            ' The pressure and velocity plots draw the airfoil at zero angle. The boundary layer
            ' and vortex plots use A_O_A.
            Airfoil_Draw(0, doubleBuffer)
        End If

        If mnuGraphVelocity.Checked = True Then
            'Draw Velocity_Draw
            Scale_Adjust_Bar.Value = CInt(Str((Velocity_Scale - 500) / 0.75))
            Scale_Factor = 0.95 * Big_Picture.Width
            Center_X = 0.5 * Big_Picture.Width
            Center_Y = Center_Y_Velocity * Big_Picture.Height
            Velocity_Draw(doubleBuffer)
            Airfoil_Draw(0, doubleBuffer)
        End If

        If mnuGraphGamma.Checked = True Then
            'Draw gamma
            Scale_Adjust_Bar.Value = CInt(Str(2000 - Vortex_Scale))
            Scale_Factor = 0.7 * Big_Picture.Width
            Center_X = 0.6 * Big_Picture.Width
            Center_Y = Center_Y_PressureGamma * Big_Picture.Height
            Gamma_Draw(doubleBuffer)
            Airfoil_Draw(A_O_A, doubleBuffer)
        End If

        If DisplaySurfaceVelocityResults Then
            SurfaceVelocityResultsDisplay(doubleBuffer)
        End If
        ' puts everything currently on backbuffer (bufferedG1) to the screen
        doubleBuffer.Render(targetGraphics)
        'Copy image to clipboard
        bmp = New Bitmap(Big_Picture.Width - 10, Big_Picture.Height - 10)
        ' The screen is updated before the clipboard is touched, so a clipboard failure jumps to
        ' the handler only after the plot is already shown.
        My.Computer.Clipboard.Clear()

        Using GraphicsFromImage As Graphics = Graphics.FromImage(bmp)
            doubleBuffer.Render(GraphicsFromImage)
            My.Computer.Clipboard.SetImage(bmp)
        End Using
        ' The picture box keeps the plot as its Image and paints it now, so a later repaint (this
        ' host delivers them after the drawing above) shows this plot, not an older one.
        Big_Picture.Image = bmp
        Big_Picture.Update()
        ' free the BufferedGraphics, bufferedG1/2 and their related Graphics objs
        doubleBuffer.Dispose()
        targetGraphics.Dispose()
        MyBrush.Dispose()
        Exit Sub

AllErrors:
        If doubleBuffer IsNot Nothing Then doubleBuffer.Dispose()
        If targetGraphics IsNot Nothing Then targetGraphics.Dispose()
        If MyBrush IsNot Nothing Then MyBrush.Dispose()
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Display subroutine." & vbCrLf & "Please report all errors to support@wingworks.example")

    End Sub

    Public Sub Display_Header(ByRef drawingBuffer)
        '*************************************************************************************************
        'This subroutine displays the velocity, aoa, cl, cd, etc.
        '*************************************************************************************************
        Dim MyFont = New Font("Arial", Screen_Font_Size)
        Dim MyBrush As Brush
        Dim MyStringFormat As New StringFormat
        Dim Temp_Parameter, Temp As Double
        Dim OutputString As String
        Dim Header_Rectangle As Rectangle

        MyBrush = New SolidBrush(Color.Black)

        ' Center the text in the control (Start point is left edge of string.)
        MyStringFormat.Alignment = StringAlignment.Center
        ' The text box starts a fifth of a line down and is ten font lines tall, centred across
        ' the full picture width.
        Header_Rectangle = New Rectangle(0, 0.2 * MyFont.GetHeight(), Big_Picture.Width, 10 * MyFont.GetHeight())

        On Error GoTo AllErrors

        ' When several streamlines are selected, the header is left out entirely.
        If mnuSmoothSelected = True Then ' Don't display airfoil header if multiple streamlines are selected
            MyFont.Dispose()
            MyStringFormat.Dispose()
            MyBrush.Dispose()
            Exit Sub
        End If
        OutputString = Header(Airfoil)
        If mnuWing.Checked Then
            ' Airfoil index 0 is the root and 1 is the MAC. Any other index is labelled tip.
            If Airfoil = 0 Then
                OutputString = "Root: " & OutputString
            ElseIf Airfoil = 1 Then
                OutputString = "MAC: " & OutputString
            Else
                OutputString = "Tip: " & OutputString
            End If
        End If

        If mnuViscous.Checked = True Or mnuKarmanTsien.Checked = True Then
            'It is viscous flow, so display the Reynolds number
            OutputString = OutputString & vbCrLf
            If mnuViscous.Checked = True Then
                Temp_Parameter = Interpolate_1(Airfoil, "Reynolds")
                OutputString = OutputString & "Reynolds Number: " & FormatNumber(Temp_Parameter, 0)
            End If

            'It is a wing, constant lift or Karman Tsien, so display free stream velocity
            If mnuWing.Checked = True Or mnuConstantLift.Checked = True Or mnuKarmanTsien.Checked = True Then
                Temp_Parameter = Interpolate_1(Airfoil, "Free_Stream")
                If mnuKarmanTsien.Checked Then
                    'need to compute Mach number
                    'MSL = 32802.08 ' Altitude above sea level in feet
                    '\nu = 0.00000262  ' Lamborgini Handbook pg. 63 kinematic viscosity for sea level
                    'rho = 0.0629  ' Lamborgini Handbook pg. 63 density for sea level
                    'T = 80 deg F = (59 - 0.00356616*MSL deg F + 459.688) K
                    'gamma = R/(R-C) = 1.402 for air
                    'R = 53.35 ft/K
                    'velocity of sound in air = sqrt(2403.0835*(59 - 0.00356616*MSL + 459.688)

                    Mach = Temp_Parameter / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5
                    OutputString = OutputString & "   Mach Number: " & FormatNumber(Mach, 2)
                Else
                    ' Free stream is in ft/s. For example, 88 ft/s shows as 60.0 mph and 26.8 m/s.
                    OutputString = OutputString & "   Velocity: " & FormatNumber(Temp_Parameter * 3600 / 5280, 1) & " mph " & FormatNumber(Temp_Parameter, 1) & " ft/sec " & FormatNumber(0.3048 * Temp_Parameter, 1) & " m/sec "
                End If
            End If
        End If

        If mnuViscous.Checked = True Then
            'It is viscous flow, so display the relative roughness
            If Not Roughness = 0 Then OutputString = OutputString & vbCrLf & "Surface roughness factor: " & FormatNumber(Roughness, 2)

            ' Transition positions are in x/c. Values of 1 or more, at or past the trailing edge,
            ' are not listed.
            If Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1 Then
                OutputString = OutputString & vbCrLf
                If Lower_LaminarTurbulent_Transition < 1 Then OutputString = OutputString & "Lower surface transition at " & FormatNumber(Lower_LaminarTurbulent_Transition, 3) & " x/c  "
                If Upper_LaminarTurbulent_Transition < 1 Then OutputString = OutputString & "Upper surface transition at " & FormatNumber(Upper_LaminarTurbulent_Transition, 3) & " x/c"
            End If
        End If

        If mnuWing.Checked Then
            OutputString = OutputString & vbCrLf & "Fuselage Angle of Attack: " & FormatNumber(A_O_A / Degree, 2) & " Degrees"
            If Airfoil = 0 Then
                OutputString = OutputString & "   Root"
            ElseIf Airfoil = 1 Then
                OutputString = OutputString & "   MAC"
            Else
                OutputString = OutputString & "   Tip"
            End If

            ' The local angle is the fuselage angle minus washout. For example, 4° with 1° of
            ' washout shows 3°.
            OutputString = OutputString & " Angle of Attack: " & FormatNumber((A_O_A - Washout(Airfoil)) / Degree, 2) & " Degrees"
        Else
            OutputString = OutputString & vbCrLf & "Angle of Attack: " & FormatNumber(A_O_A / Degree, 2) & " Degrees"
        End If


        Temp = Interpolate_1(Airfoil, "Lift_Coef")
        OutputString = OutputString & vbCrLf & "Lift Coefficient: " & FormatNumber(Temp, 3)
        If mnuViscous.Checked Then
            Temp = Interpolate_1(Airfoil, "Drag_Coef")
            OutputString = OutputString & "   Drag Coefficient: " & FormatNumber(Temp, 4)
        End If
        Temp = Interpolate_1(Airfoil, "Pitch_Mom_25")
        OutputString = OutputString & "   Pitch Coefficient: " & FormatNumber(Temp, 3)
        OutputString = OutputString & vbCrLf & "Angle of Zero Lift: " & FormatNumber(Zero_Lift(Airfoil), 3)
        OutputString = OutputString & vbCrLf & "Aerodynamic Center: x/c= " & FormatNumber(Cm0_X(Airfoil), 4) & "  y/c= " & FormatNumber(Cm0_Y(Airfoil), 4)
        OutputString = OutputString & "   Pitch Coefficient: " & FormatNumber(Pitch_Mom_0(Airfoil), 3)

        drawingBuffer.Graphics.DrawString(OutputString, MyFont, MyBrush, Header_Rectangle, MyStringFormat)

        MyFont.Dispose()
        MyStringFormat.Dispose()
        MyBrush.Dispose()
        Exit Sub

AllErrors:
        MyFont.Dispose()
        MyStringFormat.Dispose()
        MyBrush.Dispose()

        MsgBox("Error number " & Str(Err.Number) & " has occured in the Display_Header subroutine." & vbCrLf & "Please report all errors to support@wingworks.example")

    End Sub


End Class
