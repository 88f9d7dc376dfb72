' Builds a plain-text results report for the selected airfoil section and shows it in the
' frmResults dialog. The handler reads shared analysis arrays indexed by angle row and by Airfoil.
' It writes a header whose content depends on whether mnuWing, mnuConstantLift or neither is
' checked, then a notes block, then a fixed-width table with one row per angle. Viscous columns
' and the Reynolds and Mach lines appear only when their menu items are checked. The finished text
' reaches the dialog through the clipboard, and the form is redrawn after the modal dialog closes.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
    Sub mnuViewResults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewResults.Click
        ' Any runtime error in the body jumps to ErrHandler, which shows the error number and
        ' leaves the sub.
        On Error GoTo ErrHandler
        Dim Threshold, Spelling As String
        ' X_Position_Flag is the table row index (0 to Num_Alpha), and J walks the surface point
        ' index during interpolation.
        Dim I, J, X_Position_Flag As Integer
        Dim X_Position As Double

        ' Printing from the results dialog is enabled when any of the three registration flags is
        ' set. This runs before the empty-data check, so the flag is updated even when no report
        ' is shown.
        If (FullRegistrationFlag Or StudentRegistrationFlag Or LimitedRegistrationFlag) Then frmResults.mnuPrint.Enabled = True Else frmResults.mnuPrint.Enabled = False
        ' With no profile points for this section there is nothing to tabulate, and the dialog is
        ' not opened.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        frmResults.Top = Me.Top + 20
        frmResults.Left = Me.Left + 20
        frmResults.Height = Me.Height - 60
        ' The dialog width is 8.5/11 of this form's height, giving a letter-page shape.
        frmResults.Width = 8.5 * Me.Height / 11
        My.Computer.Clipboard.Clear()


        If mnuWing.Checked Then
            Spelling = ""
            ' In wing mode, Airfoil 0 is labelled Root, 1 is labelled MAC, and any other index is
            ' labelled Tip.
            If Airfoil = 0 Then
                Spelling = Spelling & Space(2) & "Root: "
            ElseIf Airfoil = 1 Then
                Spelling = Spelling & Space(2) & "MAC: "
            Else
                Spelling = Spelling & Space(2) & "Tip: "
            End If
            Spelling = Spelling & Header(Airfoil) & " Chord: " & FormatNumber(Chord(Airfoil), 2) & " ft " & FormatNumber(Chord(Airfoil) * 0.3048, 2) & " m" & vbCrLf
            Spelling = Spelling & vbCrLf & Space(2) & "Gross Weight: " & FormatNumber(CStr(GrossWeight), 0) & " lbs  " & FormatNumber(CStr(0.45359237 * GrossWeight), 0) & " kg" & vbCrLf
            Spelling = Spelling & Space(2) & "Wing Span: " & FormatNumber(CStr(WingSpan), 2) & " ft  " & FormatNumber(CStr(WingSpan * 0.3048), 2) & " m" & vbCrLf
            Spelling = Spelling & Space(2) & "Max Speed: " & FormatNumber(MaxSpeed * 3600 / 5280.0#, 1) & " mph  " & FormatNumber(MaxSpeed, 1) & " ft/sec " & FormatNumber(MaxSpeed * 0.3048, 1) & " m/sec" & vbCrLf
            ' In wing mode the minimum speed is read from column 0 at the last angle row,
            ' Num_Alpha, whatever Airfoil is. The 3600/5280 factor turns ft/sec into mph.
            Spelling = Spelling & Space(2) & "Min Speed: " & FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280.0#, 1) & " mph  " & FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec " & FormatNumber(Free_Stream(Num_Alpha, 0) * 0.3048, 1) & " m/sec" & vbCrLf & vbCrLf
        ElseIf mnuConstantLift.Checked Then
            Spelling = vbCrLf
            Spelling = Spelling & Space(2) & Header(Airfoil) & " Chord: " & FormatNumber(Chord(Airfoil), 2) & " ft " & FormatNumber(Chord(Airfoil) * 0.3048, 2) & " m" & vbCrLf
            ' In constant-lift mode the speed range comes from this section's own column, with row
            ' 0 as the maximum and the last row as the minimum.
            Spelling = Spelling & Space(2) & "Max Speed: " & FormatNumber(Free_Stream(0, Airfoil) * 3600 / 5280.0#, 1) & " mph " & FormatNumber(Free_Stream(0, Airfoil), 1) & " ft/sec " & FormatNumber(Free_Stream(0, Airfoil) * 0.3048, 1) & " m/sec" & vbCrLf
            Spelling = Spelling & Space(2) & "Min Speed: " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) * 3600 / 5280.0#, 1) & " mph " & FormatNumber(Free_Stream(Num_Alpha, Airfoil), 1) & " ft/sec " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) * 0.3048, 1) & " m/sec" & vbCrLf & vbCrLf
        Else
            Spelling = vbCrLf & Space(2) & Header(Airfoil) & vbCrLf & vbCrLf
        End If

        Spelling = Spelling & Space(2) & "Angle of Zero Lift: " & FormatNumber(Zero_Lift(Airfoil), 3) & " Degrees"
        If mnuWing.Checked Then
            Spelling = Spelling & vbCrLf & Space(2)
            If Airfoil = 0 Then
                ' Washout is divided by Degree so the value prints in degrees. The root incidence
                ' is its negation.
                Spelling = Spelling & "Root Incidence: " & FormatNumber(-Washout(Airfoil) / Degree, 2) & " Degrees relative to the fuselage"
            Else
                If Airfoil = 1 Then Spelling = Spelling & "MAC Washout: " Else Spelling = Spelling & "Tip Washout: "
                ' Washout is measured from the root value. For example, if Washout(0)/Degree is -2
                ' and the tip's is 1, this prints "Tip Washout: 3.00" and "Incidence: -1.00".
                Spelling = Spelling & FormatNumber((Washout(Airfoil) - Washout(0)) / Degree, 2) & " Degrees relative to the Root Chord" & vbCrLf & Space(2) & "Incidence: " & FormatNumber(-Washout(Airfoil) / Degree, 2) & " Degrees relative to the fuselage"
            End If
            Spelling = Spelling & vbCrLf & Space(2) & "(Alpha represents the angle of attack of the fuselage)" & vbCrLf
        End If
        ' From here on, Threshold accumulates the whole report, and Spelling holds only the piece
        ' being added.
        Threshold = Spelling & vbCrLf
        Threshold = Threshold & Space(2) & "Aerodynamic Center: x/c= " & FormatNumber(Cm0_X(Airfoil), 4) & "  y/c= " & FormatNumber(Cm0_Y(Airfoil), 4) & vbCrLf
        Threshold = Threshold & Space(2) & "Pitch Coefficient about the Aerodynamic Center: " & FormatNumber(Pitch_Mom_0(Airfoil), 3) & vbCrLf
        Spelling = Threshold

        Threshold = Threshold & vbCrLf
        ' This notes block appears only when there is surface roughness or a forced transition
        ' ahead of the trailing edge (x/c below 1). A blank line closes the block.
        If Roughness <> 0 Or Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1 Then
            If Roughness <> 0 Then
                Spelling = Space(2) & "Surface roughness factor " & FormatNumber(Roughness, 1)
                Threshold = Threshold & Spelling & vbCrLf
            End If
            If Lower_LaminarTurbulent_Transition < 1 Then
                Spelling = Space(2) & "Lower surface forced transition to turbulent flow at " & FormatNumber(Lower_LaminarTurbulent_Transition, 2) & " x/c"
                Threshold = Threshold & Spelling & vbCrLf
            End If
            If Upper_LaminarTurbulent_Transition < 1 Then
                Spelling = Space(2) & "Upper surface forced transition to turbulent flow at " & FormatNumber(Upper_LaminarTurbulent_Transition, 2) & " x/c"
                Threshold = Threshold & Spelling & vbCrLf
            End If
            Threshold = Threshold & vbCrLf
        End If

        ' The Reynolds number line uses the first angle row only.
        If mnuReynoldsNumber.Checked And mnuViscous.Checked Then
            Spelling = Space(2) & "Reynolds Number: " & FormatNumber(Reynolds(0, Airfoil), 0)
            Threshold = Threshold & Spelling & vbCrLf & vbCrLf
        End If
        If mnuKarmanTsien.Checked Then
            If mnuReynoldsNumber.Checked Then
                ' The same divisor, which depends only on MSL, converts both the first-row and
                ' last-row speeds to Mach.
                Spelling = Space(2) & "Mach Number: " & FormatNumber(Free_Stream(0, Airfoil) / ((59 - 0.00356616 * MSL + 459.688) * 2403.0835) ^ 0.5, 3)
            Else
                Spelling = Space(2) & "Mach Number Range: " & FormatNumber(Free_Stream(0, Airfoil) / ((59 - 0.00356616 * MSL + 459.688) * 2403.0835) ^ 0.5, 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) / ((59 - 0.00356616 * MSL + 459.688) * 2403.0835) ^ 0.5, 3)
            End If
            I = -1
            Do While I < Num_Alpha
                I = I + 1
                If Critical_Mach_Flag(I, Airfoil) Then
                    Spelling = Spelling & vbCrLf & Space(2) & "* Critical Mach exceeded"
                    I = Num_Alpha
                End If
            Loop
            Threshold = Threshold & Spelling & vbCrLf & vbCrLf
        End If

        ' The column headings must line up with the fixed widths used in the row loop below.
        ' Reynolds and speed columns appear only in constant-lift or wing mode, and the four x/c
        ' columns appear only in viscous mode.
        If mnuConstantLift.Checked Or mnuWing.Checked Then
            Spelling = Space(8) & "Reynolds" & Space(16) & "Lift" & Space(4) & "Pitch"
        Else
            Spelling = Space(9) & "Lift" & Space(4) & "Pitch"
        End If
        If mnuViscous.Checked Then Spelling = Spelling & Space(3) & "Drag" & Space(4) & "L/D" & Space(3) & "Lower Surface" & Space(2) & "Upper Surface"
        Spelling = Spelling & vbCrLf
        If mnuConstantLift.Checked Or mnuWing.Checked Then
            Spelling = Spelling & Space(2) & "Alpha" & Space(2) & "Number" & Space(2) & "ft/sec" & Space(2) & "m/sec" & Space(2) & "Coef" & Space(4) & "Coef"
        Else
            Spelling = Spelling & Space(2) & "Alpha" & Space(2) & "Coef" & Space(4) & "Coef"
        End If
        If mnuViscous.Checked Then Spelling = Spelling & Space(4) & "Coef" & Space(3) & "Ratio" & Space(3) & "Turb" & Space(4) & "Sep" & Space(4) & "Turb" & Space(4) & "Sep"
        Threshold = Threshold & Spelling & vbCrLf

        ' One table row is written for each angle from 0 to Num_Alpha inclusive.
        For X_Position_Flag = 0 To Num_Alpha
            Spelling = FormatNumber(Alpha(X_Position_Flag, Airfoil) / Degree, 2)
            ' Each value is right-aligned by padding it to a fixed column width. A value wider
            ' than its column is written without padding.
            Threshold = Threshold & Space(2) & Space(Math.Max(0, 5 - Len(Spelling))) & Spelling
            If mnuConstantLift.Checked Or mnuWing.Checked Then
                ' Reynolds prints in scientific form, for example 1234567 becomes "1.23e06" (7
                ' characters), padded to width 8.
                Spelling = Format(Reynolds(X_Position_Flag, Airfoil), "0.00e00")
                Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling
                Spelling = FormatNumber(Free_Stream(X_Position_Flag, Airfoil), 1)
                Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling
                Spelling = FormatNumber(Free_Stream(X_Position_Flag, Airfoil) * 0.3048, 1)
                Threshold = Threshold & Space(7 - Len(Spelling)) & Spelling
            End If

            ' Each value is padded on the left to its column width. For example, lift 0.5 formats
            ' as "0.500" (5 characters) and gets 2 spaces for width 7.
            Spelling = FormatNumber(Lift_Coef(X_Position_Flag, Airfoil), 3)
            Threshold = Threshold & Space(7 - Len(Spelling)) & Spelling
            Spelling = FormatNumber(Pitch_Mom_25(X_Position_Flag, Airfoil), 3)
            Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling
            If mnuViscous.Checked Then
                Spelling = FormatNumber(Drag_Coef(X_Position_Flag, Airfoil), 4)
                Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling
                Spelling = FormatNumber(Lift_Coef(X_Position_Flag, Airfoil) / Drag_Coef(X_Position_Flag, Airfoil), 1)
                Threshold = Threshold & Space(7 - Len(Spelling)) & Spelling


                ' A zero transition length is printed as x/c 1. Otherwise the loop walks up from
                ' point 1 until the surface length reaches the target, then interpolates x
                ' linearly between points J-1 and J. For example, with x of -0.2 and -0.1, lengths
                ' of 1.0 and 1.2, a target of 1.1 and chord 1, x is -0.15. Adding 0.5 gives x/c
                ' 0.35, since profile x runs from -c/2 to c/2.
                If Lower_Transition_Length(X_Position_Flag, Airfoil) = 0 Then
                    X_Position = 1
                Else
                    J = 1
                    Do While Airfoil_Surface(J, Airfoil) < Lower_Transition_Length(X_Position_Flag, Airfoil)
                        J = J + 1
                    Loop
                    X_Position = (Air_Foil_Profile_X(J, Airfoil) - (Air_Foil_Profile_X(J, Airfoil) - Air_Foil_Profile_X(J - 1, Airfoil)) * (Airfoil_Surface(J, Airfoil) - Lower_Transition_Length(X_Position_Flag, Airfoil)) / (Airfoil_Surface(J, Airfoil) - Airfoil_Surface(J - 1, Airfoil))) / Chord(Airfoil) + 0.5
                End If
                Spelling = FormatNumber(X_Position, 4)
                Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling

                If Lower_Separation_Length(X_Position_Flag, Airfoil) = 0 Then
                    X_Position = 1
                Else
                    J = 1
                    Do While Airfoil_Surface(J, Airfoil) < Lower_Separation_Length(X_Position_Flag, Airfoil)
                        J = J + 1
                    Loop
                    X_Position = (Air_Foil_Profile_X(J, Airfoil) - (Air_Foil_Profile_X(J, Airfoil) - Air_Foil_Profile_X(J - 1, Airfoil)) * (Airfoil_Surface(J, Airfoil) - Lower_Separation_Length(X_Position_Flag, Airfoil)) / (Airfoil_Surface(J, Airfoil) - Airfoil_Surface(J - 1, Airfoil))) / Chord(Airfoil) + 0.5
                End If
                Spelling = FormatNumber(X_Position, 4)
                Threshold = Threshold & Space(7 - Len(Spelling)) & Spelling

                ' The upper surface is searched from the last point, 2*Foil_Data_Count-1,
                ' downward, interpolating between J and J+1. A length equal to the last point's
                ' surface value is printed as x/c 1.
                If Upper_Transition_Length(X_Position_Flag, Airfoil) = Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then
                    X_Position = 1
                Else
                    J = 2 * Foil_Data_Count(Airfoil) - 1
                    Do While Airfoil_Surface(J, Airfoil) > Upper_Transition_Length(X_Position_Flag, Airfoil)
                        J = J - 1
                    Loop
                    X_Position = (Air_Foil_Profile_X(J, Airfoil) - (Air_Foil_Profile_X(J, Airfoil) - Air_Foil_Profile_X(J + 1, Airfoil)) * (Airfoil_Surface(J, Airfoil) - Upper_Transition_Length(X_Position_Flag, Airfoil)) / (Airfoil_Surface(J, Airfoil) - Airfoil_Surface(J + 1, Airfoil))) / Chord(Airfoil) + 0.5
                End If
                Spelling = FormatNumber(X_Position, 4)
                Threshold = Threshold & Space(8 - Len(Spelling)) & Spelling

                ' Upper separation uses the same downward search and interpolation as the upper
                ' transition above.
                If Upper_Separation_Length(X_Position_Flag, Airfoil) = Airfoil_Surface(2 * Foil_Data_Count(Airfoil) - 1, Airfoil) Then
                    X_Position = 1
                Else
                    J = 2 * Foil_Data_Count(Airfoil) - 1
                    Do While Airfoil_Surface(J, Airfoil) > Upper_Separation_Length(X_Position_Flag, Airfoil)
                        J = J - 1
                    Loop
                    X_Position = (Air_Foil_Profile_X(J, Airfoil) - (Air_Foil_Profile_X(J, Airfoil) - Air_Foil_Profile_X(J + 1, Airfoil)) * (Airfoil_Surface(J, Airfoil) - Upper_Separation_Length(X_Position_Flag, Airfoil)) / (Airfoil_Surface(J, Airfoil) - Airfoil_Surface(J + 1, Airfoil))) / Chord(Airfoil) + 0.5
                End If
                Spelling = FormatNumber(X_Position, 4)
                Threshold = Threshold & Space(7 - Len(Spelling)) & Spelling

            End If
            ' The asterisk marks each row whose critical Mach flag is set, matching the note
            ' written above the table.
            If Critical_Mach_Flag(X_Position_Flag, Airfoil) Then Threshold = Threshold & " *"

            Threshold = Threshold & vbCrLf
        Next X_Position_Flag


        ' The report reaches the dialog's text box by going through the clipboard.
        My.Computer.Clipboard.SetText(Threshold)
        frmResults.Text1.Text = My.Computer.Clipboard.GetText
        Refresh()
        Big_Picture.Refresh()
        ' ShowDialog is modal, so the main form is redrawn by Display and the clipboard is cleared
        ' only after the user closes the results dialog.
        frmResults.ShowDialog()
        Refresh()
        Display()
        My.Computer.Clipboard.Clear()
        Exit Sub

ErrHandler:
        ' After the message the sub ends, with no retry.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuViewResults_Click subroutine." & vbCrLf & "Please report all errors to errors@wing-analysis.example")

    End Sub


End Class
