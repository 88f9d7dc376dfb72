' Writes the computed aerodynamic results to a text report that the user picks through a save
' dialog. The click handler builds a default file name from the section headers and remembers the
' chosen folder in Results_Directory. It then writes either a wing report with Root, MAC and Tip
' sections or one block per airfoil, each with header lines and a table holding one row per alpha
' index from 0 to Num_Alpha. Menu check states (mnuWing, mnuConstantLift, mnuViscous,
' mnuKarmanTsien, mnuReynoldsNumber) decide which blocks and columns appear, and values are read
' from arrays indexed by alpha row and section. All output goes through file number 1, which is
' closed on both the normal and the error path; only the normal path then saves directory
' information.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Handles the Save Coefficients menu item. Nothing is written unless the current airfoil has
	''' points, and once a file is chosen, mnuWing selects between the two report layouts.
	''' </summary>
	Sub mnuFileSaveCoefficients_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveCoefficients.Click
        On Error GoTo ERROR_HANDLER
        ' A zero count for the selected airfoil means there is nothing to report, so no dialog is
        ' shown at all.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        ' Clipboard.GetImage returns Nothing when the clipboard holds no image, and in that case
        ' Big_Picture is left without an image.
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Me.Refresh()
        Dim FileName As String = ""
        ' The default name joins the first Num_Airfoil headers with " & ": headers A and B give "A
        ' & B Results.txt", and a single airfoil gives "A Results.txt".
        For i = 0 To Num_Airfoil - 1
            FileName &= Header(i)
            If (i <> Num_Airfoil - 1) Then
                FileName &= " & "
            End If
        Next
        FileName &= " Results.txt"
        CommonDialog1Save.FileName = FileName
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        CommonDialog1Save.Filter = "Text Files(*.txt)|*.txt| All Files (*.*)|*.*"
        CommonDialog1Save.FilterIndex = 1
        ' This assignment comes after the Airfoil_Directory one, so the dialog opens in
        ' Results_Directory.
        CommonDialog1Save.InitialDirectory = Results_Directory
        ' Any dialog result other than Cancel counts as a save, and the whole report is written
        ' inside this block.
        If (CommonDialog1Save.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel) Then
            ' The chosen path becomes the current airfoil's Data_File and is scanned below to find
            ' its folder.
            Data_File(Airfoil) = CommonDialog1Save.FileName

            Dim dfile As String = Data_File(Airfoil)
            Dim n As Integer = Len(dfile)
            Dim x As Integer = Asc(Mid(dfile, n, 1))
            ' This scans back from the end of the path to the last backslash or slash (92 or 47).
            ' Results_Directory keeps that trailing backslash.
            Do Until (x = 92 Or x = 47) : n -= 1 : x = Asc(Mid(dfile, n, 1)) : Loop
            ' For C:\R\a.txt the scan stops at position 5, so Results_Directory becomes C:\R\.
            Results_Directory = Mid(dfile, 1, n)

            FileName = CommonDialog1Save.FileName
            ' File number 1 is fixed. Output mode creates the file or overwrites an existing one.
            FileOpen(1, FileName, OpenMode.Output)

            Dim Junk As String
            Dim n1 As String
            Dim xmac As Double

            If mnuWing.Checked Then
                ' Conversions used throughout: pounds times 0.45359237 give kilograms, feet times
                ' 0.3048 give metres, and ft/sec times 3600/5280 give mph, so 146.7 ft/sec prints
                ' as 100.0 mph. Max speed comes from MaxSpeed, and min speed from the last alpha
                ' row of section 0.
                Junk = "Gross Weight: " & FormatNumber(CStr(GrossWeight), 0) & " lbs  " & FormatNumber(CStr(0.45359237 * GrossWeight), 0) & " kg" & vbCrLf & "Wing Span: " & FormatNumber(CStr(WingSpan), 2) & " ft  " & FormatNumber(CStr(0.3048 * WingSpan), 2) & " m" & vbCrLf & "Max Speed: " & FormatNumber(MaxSpeed * 3600 / 5280, 1) & " mph  " & FormatNumber(MaxSpeed, 1) & " ft/sec " & FormatNumber(MaxSpeed * 0.3048, 1) & " m/sec" & vbCrLf & "Min Speed: " & FormatNumber(Free_Stream(Num_Alpha, 0) * 3600 / 5280, 1) & " mph  " & FormatNumber(Free_Stream(Num_Alpha, 0), 1) & " ft/sec " & FormatNumber(Free_Stream(Num_Alpha, 0) * 0.3048, 1) & " m/sec"
                PrintLine(1, Junk)
                Junk = "(Alpha represents the angle of attack of the fuselage)" & vbCrLf
                PrintLine(1, Junk)
                PrintLine(1)
                ' Exactly three sections are written, indices 0, 1 and 2, labelled Root, MAC and
                ' Tip regardless of Num_Airfoil.
                For j = 0 To 2
                    If j = 0 Then
                        Junk = "Root: " & Header(j)
                    ElseIf j = 1 Then
                        Junk = "MAC: " & Header(j)
                    Else
                        Junk = "Tip: " & Header(j)
                    End If
                    PrintLine(1, Junk)
                    PrintLine(1)
                    Junk = FormatNumber(Chord(j), 2) & " ft " & FormatNumber(0.3048 * Chord(j), 2) & " m"
                    PrintLine(1, Junk)
                    ' Angles are divided by Degree for printing. The root shows only its
                    ' incidence, the negated Washout(0); the other two sections also show washout
                    ' measured from the root. For example, Washout(0) = -2*Degree and Washout(2) =
                    ' 1*Degree print a root incidence of 2.00, a tip washout of 3.00 and a tip
                    ' incidence of -1.00.
                    If j = 0 Then
                        Junk = "Root Incidence: " & FormatNumber(-Washout(j) / Degree, 2) & " Degrees relative to the fuselage"
                        PrintLine(1, Junk)
                    Else
                        If j = 1 Then
                            Junk = "MAC Washout: "
                        Else
                            Junk = "Tip Washout: "
                        End If
                        Junk = Junk & FormatNumber((Washout(j) - Washout(0)) / Degree, 2) & " Degrees relative to the Root Chord"
                        PrintLine(1, Junk)
                        Junk = "Incidence: " & FormatNumber(-Washout(j) / Degree, 2) & " Degrees relative to the fuselage"
                        PrintLine(1, Junk)
                    End If
                    PrintLine(1)
                    Junk = "Angle of Zero Lift: " & FormatNumber(Zero_Lift(j), 3) & " Degrees"
                    PrintLine(1, Junk)
                    Junk = "Aerodynamic Center: x/c= " & FormatNumber(Cm0_X(j), 4) & "  y/c= " & FormatNumber(Cm0_Y(j), 4) & vbCrLf & "Pitch Coefficient about the Aerodynamic Center: " & FormatNumber(Pitch_Mom_0(j), 3)
                    PrintLine(1, Junk)
                    PrintLine(1)
                    ' The roughness and transition lines, plus a closing blank line, appear only
                    ' when roughness is nonzero or a forced transition lies before x/c 1. These
                    ' settings are shared by all sections, so the same lines repeat in each one.
                    If (Roughness <> 0 Or Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1) Then
                        If (Roughness <> 0) Then
                            Junk = "Surface roughness factor " & FormatNumber(Roughness, 1)
                            PrintLine(1, Junk)
                        End If
                        If Lower_LaminarTurbulent_Transition < 1 Then
                            Junk = "Lower surface forced transition from laminar to turbulent flow at " & FormatNumber(Lower_LaminarTurbulent_Transition, 2) & " x/c"
                            PrintLine(1, Junk)
                        End If
                        If Upper_LaminarTurbulent_Transition < 1 Then
                            Junk = "Upper surface forced transition from laminar to turbulent flow at " & FormatNumber(Upper_LaminarTurbulent_Transition, 2) & " x/c"
                            PrintLine(1, Junk)
                        End If
                        PrintLine(1)
                    End If
                    If mnuKarmanTsien.Checked = True Then
                        ' Mach is the speed divided by the square root of 2403.0835 times (59 -
                        ' 0.00356616*MSL + 459.688). At MSL 0 that root is about 1116.4, so 223.3
                        ' ft/sec prints as 0.200; a larger MSL lowers the divisor and raises the
                        ' Mach. The range runs from alpha row 0 to row Num_Alpha.
                        Junk = "Mach Number Range: " & FormatNumber(Free_Stream(0, j) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, j) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
                        ' Scans rows 0 to Num_Alpha for the first critical Mach flag. Setting n to
                        ' Num_Alpha ends the loop, so the note is added at most once per section.
                        n = -1
                        Do While n < Num_Alpha
                            n += 1
                            If Critical_Mach_Flag(n, j) = True Then
                                Junk &= vbCrLf & "* Critical Mach exceeded" & vbCrLf
                                n = Num_Alpha
                            End If
                        Loop
                        PrintLine(1, Junk)
                    End If
                    ' The two header lines are spaced by hand to sit over the padded fields built
                    ' in the row loop, so changing a field width below also means respacing these
                    ' strings.
                    Junk = Space(8) & "Reynolds" & Space(17) & "Lift" & Space(5) & "Pitch" & Space(4) & "Drag" & Space(4) & "L/D" & Space(4) & "Lower Surface" & Space(5) & "Upper Surface"
                    PrintLine(1, Junk)
                    Junk = "Alpha" & Space(4) & "Number" & Space(1) & "ft/sec" & Space(2) & "m/sec" & Space(4) & "Coef" & Space(5) & "Coef" & Space(5) & "Coef" & Space(3) & "Ratio" & Space(4) & "Turb" & Space(4) & "Sep" & Space(7) & "Turb" & Space(4) & "Sep"
                    PrintLine(1, Junk)
                    ' In wing mode, alpha, Reynolds number and speed come from column 0 for every
                    ' section, while the coefficients and surface positions come from column j.
                    For i = 0 To Num_Alpha
                        n1 = FormatNumber(Alpha(i, 0) / Degree, 2)
                        ' Each value is right-aligned by padding to a fixed width. A formatted
                        ' alpha longer than its field is written without padding.
                        Junk = Space(Math.Max(0, 5 - Len(n1))) & n1
                        ' The "0.00e+00" format gives eight characters such as 1.25e+06, which are
                        ' padded to a width of 10.
                        n1 = Format(Reynolds(i, 0), "0.00e+00")
                        ' From here on, fields are padded with Space(width - length) and no floor
                        ' of zero. A value wider than its field makes Space raise an error, which
                        ' jumps to ERROR_HANDLER and abandons the rest of the report.
                        Junk = Junk & Space(10 - Len(n1)) & n1
                        n1 = FormatNumber(Free_Stream(i, 0), 1)
                        Junk = Junk & Space(7 - Len(n1)) & n1
                        n1 = FormatNumber(Free_Stream(i, 0) * 0.3048, 1)
                        Junk = Junk & Space(7 - Len(n1)) & n1
                        n1 = FormatNumber(Lift_Coef(i, j), 3)
                        Junk = Junk & Space(9 - Len(n1)) & n1
                        n1 = FormatNumber(Pitch_Mom_25(i, j), 3)
                        Junk = Junk & Space(9 - Len(n1)) & n1
                        ' Drag, L/D and the four surface positions are written only for viscous
                        ' results.
                        If mnuViscous.Checked Then
                            n1 = FormatNumber(Drag_Coef(i, j), 4)
                            Junk = Junk & Space(9 - Len(n1)) & n1
                            n1 = FormatNumber(Lift_Coef(i, j) / Drag_Coef(i, j), 1)
                            Junk = Junk & Space(7 - Len(n1)) & n1

                            ' A lower transition length of 0 prints as 1. Otherwise n walks up
                            ' from 1 until Airfoil_Surface reaches the length, which relies on
                            ' Airfoil_Surface rising with the index and on the length not
                            ' exceeding its last value. X is then interpolated linearly between
                            ' points n-1 and n, divided by Chord and shifted by 0.5.
                            If (Lower_Transition_Length(i, j) = 0) Then
                                xmac = 1
                            Else
                                n = 1
                                Do While (Airfoil_Surface(n, j) < Lower_Transition_Length(i, j)) : n += 1 : Loop
                                ' Example: surface values 0.10 and 0.20 at X -0.40 and -0.30, a
                                ' length of 0.16 and a Chord of 1 give -0.30 - 0.10*0.04/0.10 =
                                ' -0.34, and adding 0.5 gives 0.16.
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n - 1, j)) * (Airfoil_Surface(n, j) - Lower_Transition_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n - 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(9 - Len(n1)) & n1

                            ' Lower separation uses the same upward walk and interpolation as
                            ' lower transition, and 0 again prints as 1.
                            If (Lower_Separation_Length(i, j) = 0) Then
                                xmac = 1
                            Else
                                n = 1
                                Do While (Airfoil_Surface(n, j) < Lower_Separation_Length(i, j)) : n += 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n - 1, j)) * (Airfoil_Surface(n, j) - Lower_Separation_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n - 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(8 - Len(n1)) & n1

                            ' On the upper surface the value that prints as 1 is the last surface
                            ' value, at index 2*Foil_Data_Count(j)-1, rather than 0. Otherwise n
                            ' walks down from that index while the surface value exceeds the
                            ' length, and X is interpolated between points n and n+1.
                            If (Upper_Transition_Length(i, j) = Airfoil_Surface(2 * Foil_Data_Count(j) - 1, j)) Then
                                xmac = 1
                            Else
                                n = 2 * Foil_Data_Count(j) - 1
                                Do While (Airfoil_Surface(n, j) > Upper_Transition_Length(i, j)) : n -= 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n + 1, j)) * (Airfoil_Surface(n, j) - Upper_Transition_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n + 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(10 - Len(n1)) & n1

                            ' Upper separation mirrors upper transition, walking down from the
                            ' last surface point.
                            If (Upper_Separation_Length(i, j) = Airfoil_Surface(2 * Foil_Data_Count(j) - 1, j)) Then
                                xmac = 1
                            Else
                                n = 2 * Foil_Data_Count(j) - 1
                                Do While (Airfoil_Surface(n, j) > Upper_Separation_Length(i, j)) : n -= 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n + 1, j)) * (Airfoil_Surface(n, j) - Upper_Separation_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n + 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(8 - Len(n1)) & n1
                        End If
                        ' Rows flagged as past critical Mach end with an asterisk. The flag is
                        ' read whether or not mnuKarmanTsien is checked.
                        If Critical_Mach_Flag(i, j) Then Junk &= " *"
                        PrintLine(1, Junk)
                    Next
                    ' Three blank lines separate the Root, MAC and Tip sections.
                    PrintLine(1)
                    PrintLine(1)
                    PrintLine(1)
                Next
            Else
                ' Without wing mode, one block is written for each loaded airfoil from 0 to
                ' Num_Airfoil-1, and every value comes from that airfoil's own column j.
                For j = 0 To Num_Airfoil - 1
                    ' In constant-lift mode the block opens with the chord and with max and min
                    ' speeds read from alpha rows 0 and Num_Alpha; otherwise only the header is
                    ' printed.
                    If mnuConstantLift.Checked Then
                        Junk = Header(j) & " Chord: " & FormatNumber(Chord(j), 2) & " ft  " & FormatNumber(0.3048 * Chord(j), 2) & " m" & vbCrLf
                        Junk = Junk & "Max Speed: " & FormatNumber(Free_Stream(0, j) * 3600 / 5280, 1) & " mph  " & FormatNumber(Free_Stream(0, j), 1) & " ft/sec " & FormatNumber(Free_Stream(0, j) * 0.3048, 1) & " m/sec" & vbCrLf & "Min Speed: " & FormatNumber(Free_Stream(Num_Alpha, j) * 3600 / 5280, 1) & " mph  " & FormatNumber(Free_Stream(Num_Alpha, j), 1) & " ft/sec " & FormatNumber(Free_Stream(Num_Alpha, j) * 0.3048, 1) & " m/sec"
                    Else
                        Junk = Header(j)
                    End If
                    PrintLine(1, Junk)
                    ' The leading vbCrLf leaves a blank line between the header block and the
                    ' zero-lift line.
                    Junk = vbCrLf & "Angle of Zero Lift: " & FormatNumber(Zero_Lift(j), 3) & " Degrees"
                    PrintLine(1, Junk)
                    Junk = "Aerodynamic Center: x/c= " & FormatNumber(Cm0_X(j), 4) & "  y/c= " & FormatNumber(Cm0_Y(j), 4) & vbCrLf & "Pitch Coefficient about the Aerodynamic Center: " & FormatNumber(Pitch_Mom_0(j), 3) & vbCrLf
                    PrintLine(1, Junk)
                    If (Roughness <> 0 Or Lower_LaminarTurbulent_Transition < 1 Or Upper_LaminarTurbulent_Transition < 1) Then
                        If (Roughness <> 0) Then
                            Junk = "Surface roughness factor " & FormatNumber(Roughness, 1)
                            PrintLine(1, Junk)
                        End If
                        If Lower_LaminarTurbulent_Transition < 1 Then
                            Junk = "Lower surface forced transition from laminar to turbulent flow at " & FormatNumber(Lower_LaminarTurbulent_Transition, 2) & " x/c"
                            PrintLine(1, Junk)
                        End If
                        If Upper_LaminarTurbulent_Transition < 1 Then
                            Junk = "Upper surface forced transition from laminar to turbulent flow at " & FormatNumber(Upper_LaminarTurbulent_Transition, 2) & " x/c"
                            PrintLine(1, Junk)
                        End If
                        PrintLine(1)
                    End If
                    ' The Reynolds number is printed once, from row 0, and only when both
                    ' mnuReynoldsNumber and mnuViscous are checked.
                    If mnuReynoldsNumber.Checked = True And mnuViscous.Checked = True Then
                        Junk = "Reynolds Number: " & FormatNumber(Reynolds(0, j), 0) & vbCrLf
                        PrintLine(1, Junk)
                    End If
                    If mnuKarmanTsien.Checked = True Then
                        ' Only the row 0 Mach number is printed here, using the same formula and
                        ' the same single critical Mach note as the wing report.
                        Junk = "Mach Number: " & FormatNumber(Free_Stream(0, j) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
                        n = -1
                        Do While n < Num_Alpha
                            n += 1
                            If Critical_Mach_Flag(n, j) = True Then
                                Junk &= vbCrLf & "* Critical Mach exceeded" & vbCrLf
                                n = Num_Alpha
                            End If
                        Loop
                        PrintLine(1, Junk)
                    End If
                    ' Reynolds and speed columns appear only in constant-lift mode, and the
                    ' viscous columns only with mnuViscous. The header strings and the row fields
                    ' below must follow the same two conditions, or the columns will not line up.
                    If mnuConstantLift.Checked Then
                        Junk = Space(8) & "Reynolds" & Space(17) & "Lift" & Space(5) & "Pitch"
                    Else
                        Junk = Space(9) & "Lift" & Space(5) & "Pitch"
                    End If
                    If mnuViscous.Checked Then
                        Junk = Junk & Space(4) & "Drag" & Space(4) & "L/D" & Space(4) & "Lower Surface" & Space(5) & "Upper Surface"
                    End If
                    PrintLine(1, Junk)

                    If mnuConstantLift.Checked Then
                        Junk = "Alpha" & Space(4) & "Number" & Space(1) & "ft/sec" & Space(2) & "m/sec" & Space(4) & "Coef" & Space(5) & "Coef"
                    Else
                        Junk = "Alpha" & Space(4) & "Coef" & Space(5) & "Coef"
                    End If
                    If mnuViscous.Checked Then
                        Junk = Junk & Space(5) & "Coef" & Space(3) & "Ratio" & Space(4) & "Turb" & Space(4) & "Sep" & Space(7) & "Turb" & Space(4) & "Sep"
                    End If
                    PrintLine(1, Junk)
                    For i = 0 To Num_Alpha
                        ' Unlike the wing report, alpha, Reynolds number and speed here use column
                        ' j.
                        n1 = FormatNumber(Alpha(i, j) / Degree, 2)
                        Junk = Space(Math.Max(0, 5 - Len(n1))) & n1
                        If mnuConstantLift.Checked Then
                            n1 = Format(Reynolds(i, j), "0.00e+00")
                            Junk = Junk & Space(10 - Len(n1)) & n1
                            n1 = FormatNumber(Free_Stream(i, j), 1)
                            Junk = Junk & Space(7 - Len(n1)) & n1
                            n1 = FormatNumber(Free_Stream(i, j) * 0.3048, 1)
                            Junk = Junk & Space(7 - Len(n1)) & n1
                        End If
                        n1 = FormatNumber(Lift_Coef(i, j), 3)
                        Junk = Junk & Space(9 - Len(n1)) & n1
                        n1 = FormatNumber(Pitch_Mom_25(i, j), 3)
                        Junk = Junk & Space(9 - Len(n1)) & n1
                        If mnuViscous.Checked Then
                            n1 = FormatNumber(Drag_Coef(i, j), 4)
                            Junk = Junk & Space(9 - Len(n1)) & n1
                            n1 = FormatNumber(Lift_Coef(i, j) / Drag_Coef(i, j), 1)
                            Junk = Junk & Space(7 - Len(n1)) & n1

                            ' Same lower and upper surface interpolation as in the wing report,
                            ' with the airfoil's own column j throughout.
                            If (Lower_Transition_Length(i, j) = 0) Then
                                xmac = 1
                            Else
                                n = 1
                                Do While (Airfoil_Surface(n, j) < Lower_Transition_Length(i, j)) : n += 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n - 1, j)) * (Airfoil_Surface(n, j) - Lower_Transition_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n - 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(9 - Len(n1)) & n1

                            If (Lower_Separation_Length(i, j) = 0) Then
                                xmac = 1
                            Else
                                n = 1
                                Do While (Airfoil_Surface(n, j) < Lower_Separation_Length(i, j)) : n += 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n - 1, j)) * (Airfoil_Surface(n, j) - Lower_Separation_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n - 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(8 - Len(n1)) & n1

                            If (Upper_Transition_Length(i, j) = Airfoil_Surface(2 * Foil_Data_Count(j) - 1, j)) Then
                                xmac = 1
                            Else
                                n = 2 * Foil_Data_Count(j) - 1
                                Do While (Airfoil_Surface(n, j) > Upper_Transition_Length(i, j)) : n -= 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n + 1, j)) * (Airfoil_Surface(n, j) - Upper_Transition_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n + 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(10 - Len(n1)) & n1

                            If (Upper_Separation_Length(i, j) = Airfoil_Surface(2 * Foil_Data_Count(j) - 1, j)) Then
                                xmac = 1
                            Else
                                n = 2 * Foil_Data_Count(j) - 1
                                Do While (Airfoil_Surface(n, j) > Upper_Separation_Length(i, j)) : n -= 1 : Loop
                                xmac = (Air_Foil_Profile_X(n, j) - (Air_Foil_Profile_X(n, j) - Air_Foil_Profile_X(n + 1, j)) * (Airfoil_Surface(n, j) - Upper_Separation_Length(i, j)) / (Airfoil_Surface(n, j) - Airfoil_Surface(n + 1, j))) / Chord(j) + 0.5
                            End If
                            n1 = FormatNumber(xmac, 4)
                            Junk = Junk & Space(8 - Len(n1)) & n1
                        End If
                        If Critical_Mach_Flag(i, j) Then Junk &= " *"
                        PrintLine(1, Junk)
                    Next
                    ' Two blank lines separate the airfoil blocks.
                    PrintLine(1)
                    PrintLine(1)

                Next
            End If
        End If

        ' Reached after a finished report and also after a cancelled dialog.
        FileClose(1)

        'Save any changes to the directory information
        SaveDirectoryInformation()
        ' Repaints the form once the report has been written and directory information saved.
        Me.Refresh()

        Exit Sub
' Any runtime error ends the save, closes the file and shows a message.
ERROR_HANDLER:
        ' Closing file 1 here releases the partly written report. Directory information is not
        ' saved on this path, even though Results_Directory and Data_File may already hold the new
        ' path.
        FileClose(1)
        MsgBox("The results file could not be saved: " & Err.Description)
        Exit Sub

    End Sub
End Class
