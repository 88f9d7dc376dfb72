' Writes the computed surface results for every loaded airfoil to a plain text file chosen through
' a save dialog. A default file name is built from all airfoil headers, and the chosen folder is
' remembered in Results_Directory for the next save. For each airfoil the method writes a header
' block, then one column per angle of attack, and then one row per surface point. The file is
' started with a single overwrite and then grown by appending each line, so the order of the
' writes is the layout of the file. The menu check states Wing, Viscous, ConstantLift and
' KarmanTsien decide which blocks and columns appear.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub mnuFileSaveSurface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveSurface.Click
        Dim i As Integer
        Dim Default_Name As String
        Dim Temp_String_1 As String
        Dim i2 As Integer
        Dim Data_File_Temp As String
        Dim IRef As Integer
        Dim j, L As Integer
        Dim Temp_String As String
        ' Taken from the current culture so that the alignment loops further down search for the
        ' same separator that FormatNumber puts into its output.
        Dim Decimal_Point As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        ' Any runtime error from the dialog, the string handling or a file write jumps to the
        ' message box at the end. Lines already appended stay in the file.
        On Error GoTo Err_mnuFileSaveSurface_Click

        ' Nothing is saved when the current airfoil has no surface points, and no dialog is shown.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        Default_Name = ""
        ' Joins all headers with " & ". For example, headers "A" and "B" give "A & B Surface
        ' Results.txt"; a single airfoil gives "A Surface Results.txt".
        For IRef = 0 To Num_Airfoil - 1
            Default_Name = Default_Name & Header(IRef)
            If IRef <> Num_Airfoil - 1 Then Default_Name = Default_Name & " & "
        Next IRef
        Default_Name = Default_Name & " Surface Results.txt"
        CommonDialog1Save.FileName = Default_Name
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        CommonDialog1Save.Filter = "Text Files(*.txt)|*.txt| All Files (*.*)|*.*"
        CommonDialog1Save.FilterIndex = 1
        ' This second assignment replaces the Airfoil_Directory set above, so the dialog opens in
        ' the last results folder.
        CommonDialog1Save.InitialDirectory = Results_Directory
        If CommonDialog1Save.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ' Only the current airfoil's Data_File entry receives the chosen path, even when
            ' several airfoils are written.
            Data_File(Airfoil) = CommonDialog1Save.FileName
        End If

        ' Walks back from the end to the last character code 92 or 47 (backslash or slash) and keeps the path
        ' up to and including it. For example, "C:\Res\a.txt" gives "C:\Res\". The next save
        ' dialog then opens in that folder.
        Data_File_Temp = Data_File(Airfoil)
        i = Len(Data_File_Temp)
        i2 = Asc(Mid(Data_File_Temp, i, 1))
        ' Assumes the dialog returns a full path that contains a separator. The search stops at
        ' the first one found from the right.
        Do Until i2 = 92 Or i2 = 47
            i = i - 1
            i2 = Asc(Mid(Data_File_Temp, i, 1))
        Loop
        Results_Directory = Mid(Data_File_Temp, 1, i)

        ' From here on Default_Name holds the full output path, not the suggested name.
        Default_Name = CommonDialog1Save.FileName

        ' Load data to the data file.
        My.Computer.FileSystem.WriteAllText(Default_Name, " ", False)
        ' Every write below passes True and so appends to the file that the overwrite just above
        ' started with one space. Each pass writes one complete airfoil block.
        For IRef = 0 To Num_Airfoil - 1
            Data_File_Temp = ""
            ' In wing mode the label follows the index: 0 gives Root, 1 gives MAC, and every index
            ' from 2 upward gives Tip.
            If mnuWing.Checked Then
                If IRef = 0 Then
                    Data_File_Temp = Data_File_Temp & "Root: "
                ElseIf IRef = 1 Then
                    Data_File_Temp = Data_File_Temp & "MAC: "
                Else
                    Data_File_Temp = Data_File_Temp & "Tip: "
                End If
            End If
            Data_File_Temp = Data_File_Temp & Header(IRef) & ControlChars.NewLine
            My.Computer.FileSystem.WriteAllText(Default_Name, Data_File_Temp & ControlChars.NewLine & ControlChars.NewLine, True)

            If mnuViscous.Checked Then
                ' Single values from column 0 are written only when neither constant lift nor wing
                ' mode is on. In those two modes, velocity and Reynolds number change with angle
                ' and are written per column further down.
                If mnuConstantLift.Checked = False Then
                    If mnuWing.Checked = False Then
                        Temp_String_1 = FormatNumber(Free_Stream(0, IRef), 3)
                        ' Space(8 - Len) right-aligns the number in eight characters. For example,
                        ' "123.456" has seven characters and gets one leading space. A value
                        ' longer than eight characters gives a negative count, which Space
                        ' rejects, and control passes to the error handler.
                        Temp_String = Space(8) & "Free stream velocity: " & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " ft/sec"
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        Temp_String_1 = FormatNumber(0.3048 * Free_Stream(0, IRef), 3)
                        Temp_String = Space(30) & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " m/sec"
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        Temp_String_1 = FormatNumber(Chord(IRef), 2)
                        Temp_String = Space(23) & "Chord: " & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " ft"
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        Temp_String_1 = FormatNumber(0.3048 * Chord(IRef), 2)
                        Temp_String = Space(30) & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " m"
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        Temp_String_1 = Format(Reynolds(0, IRef), "0.000e-00")
                        Temp_String = Space(13) & "Reynolds Number: " & Space(8 - Len(Temp_String_1)) & Temp_String_1
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        If mnuKarmanTsien.Checked Then
                            ' Divides the velocity by the square root of an expression in MSL to
                            ' get the printed Mach number. The same expression is used per column
                            ' further down.
                            Temp_String_1 = FormatNumber(Free_Stream(0, IRef) / ((2403.0835 * (59.0 - 0.00356616 * MSL + 459.688)) ^ 0.5), 3)
                            Temp_String = Space(17) & "Mach Number: " & Space(8 - Len(Temp_String_1)) & Temp_String_1
                            My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        End If
                    End If
                End If
                ' The roughness row appears only for a nonzero factor.
                If Roughness <> 0.0 Then
                    Temp_String_1 = FormatNumber(Roughness, 1)
                    Temp_String = "    Surface roughness factor: " & Space(8 - Len(Temp_String_1)) & Temp_String_1
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                End If
                ' A transition row is written only when its value is below 1.0. The lower and
                ' upper surfaces are checked separately.
                If Lower_LaminarTurbulent_Transition < 1.0 Then
                    Temp_String_1 = FormatNumber(Lower_LaminarTurbulent_Transition, 3)
                    Temp_String = Space(4) & "Lower surface forced transition from laminar to turbulent flow at: " & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " x/c"
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                End If
                If Upper_LaminarTurbulent_Transition < 1.0 Then
                    Temp_String_1 = FormatNumber(Upper_LaminarTurbulent_Transition, 3)
                    Temp_String = Space(4) & "Upper surface forced transition from laminar to turbulent flow at: " & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " x/c"
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                End If

                My.Computer.FileSystem.WriteAllText(Default_Name, " ", True)
                Temp_String = ControlChars.NewLine & Space(20)
                ' The loop bound is inclusive, so Num_Alpha + 1 angle columns are written.
                ' Num_Alpha = 2 gives three columns.
                For i = 0 To Num_Alpha
                    If mnuWing.Checked Then
                        ' In wing mode, Washout is subtracted before the conversion by Degree, so
                        ' the printed angle differs from the stored Alpha.
                        Temp_String_1 = FormatNumber((Alpha(i, IRef) - Washout(IRef)) / Degree, 2)
                    Else
                        Temp_String_1 = FormatNumber(Alpha(i, IRef) / Degree, 2)
                    End If
                    Temp_String = Temp_String & Space(6 - Len(Temp_String_1)) & Temp_String_1 & " degrees" & Space(18)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                My.Computer.FileSystem.WriteAllText(Default_Name, " ", True)
                ' Per-column rows use trailing pads of 17, 18, 24 and 25 spaces so that each value
                ' stays under its angle heading.
                If mnuConstantLift.Checked = True Or mnuWing.Checked = True Then
                    Temp_String = Space(7) & "Free stream velocity: "
                    For i = 0 To Num_Alpha
                        Temp_String_1 = FormatNumber(Free_Stream(i, IRef), 3)
                        Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " ft/sec" & Space(17)
                    Next i
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                    Temp_String = Space(30)
                    For i = 0 To Num_Alpha
                        Temp_String_1 = FormatNumber(0.3048 * Free_Stream(i, IRef), 3)
                        Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & " m/sec" & Space(18)
                    Next i
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                    Temp_String = Space(13) & "Reynolds Number: "
                    For i = 0 To Num_Alpha
                        Temp_String_1 = Format(Reynolds(i, IRef), "0.000e-00")
                        Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(24)
                    Next i
                    My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                    If mnuKarmanTsien.Checked Then
                        Temp_String = Space(13) & "Mach Number: "
                        For i = 0 To Num_Alpha
                            Temp_String_1 = FormatNumber(Free_Stream(i, IRef) / ((2403.0835 * (59.0 - 0.00356616 * MSL + 459.688)) ^ 0.5), 3)
                            Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(25)
                        Next i
                        My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                    End If
                End If
                ' Finds the first column whose critical Mach flag is set, writes one marker row,
                ' and then sets j to Num_Alpha to end the search. For example, flags False, True,
                ' False trigger at j = 1 and give a row with a star only under the middle column.
                ' With no flag set, no row is written.
                If mnuKarmanTsien.Checked Then
                    j = -1
                    Do While j < Num_Alpha
                        j = j + 1
                        If Critical_Mach_Flag(j, IRef) Then
                            j = Num_Alpha
                            Temp_String = "* Critical Mach exceeded"
                            For i = 0 To Num_Alpha
                                If Critical_Mach_Flag(i, IRef) Then
                                    Temp_String = Temp_String & Space(7) & "*" & Space(25)
                                Else
                                    Temp_String = Temp_String & Space(8) & Space(25)
                                End If
                            Next i
                            My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                        End If
                    Loop
                End If
                ' The leading NewLine puts a blank line between the condition rows and the
                ' coefficient rows.
                Temp_String = ControlChars.NewLine & Space(12) & "Lift Coefficient: "
                For i = 0 To Num_Alpha
                    Temp_String_1 = FormatNumber(Lift_Coef(i, IRef), 3)
                    Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(24)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(11) & "Pitch Coefficient: "
                For i = 0 To Num_Alpha
                    Temp_String_1 = FormatNumber(Pitch_Mom_25(i, IRef), 3)
                    Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(24)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(12) & "Drag Coefficient: "
                For i = 0 To Num_Alpha
                    ' Drag is shown to four decimals, while lift and pitch are shown to three.
                    Temp_String_1 = FormatNumber(Drag_Coef(i, IRef), 4)
                    Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(24)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                My.Computer.FileSystem.WriteAllText(Default_Name, " " & ControlChars.NewLine, True)
                ' The viscous column header spans three lines: name, quantity and unit. Each
                ' column has four fields, including boundary thickness, which matches the four
                ' values written per column in the point rows.
                Temp_String = Space(15)
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(4) & "Surface" & Space(7) & "Press" & Space(3) & "Bound" & Space(1)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(3) & "X" & Space(7) & "Y" & Space(3)
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(4) & "Velocity" & Space(6) & "Coeff" & Space(3) & "Thick" & Space(1)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(1) & "(x/c)" & Space(3) & "(y/c)"
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(1) & "(ft/sec)" & Space(1) & "(m/sec)" & Space(9) & "(x/c)" & Space(1)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
            Else
                ' Without the viscous option, the block has only the angle row, lift and pitch.
                ' The narrower pad of 9 and 15 spaces matches the three-field columns of the point
                ' rows, because no thickness value is added there.
                Temp_String = Space(20)
                For i = 0 To Num_Alpha
                    Temp_String_1 = FormatNumber(Alpha(i, IRef) / Degree, 2)
                    Temp_String = Temp_String & Space(6 - Len(Temp_String_1)) & Temp_String_1 & " degrees" & Space(9)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
                My.Computer.FileSystem.WriteAllText(Default_Name, " ", True)

                Temp_String = ControlChars.NewLine & Space(12) & "Lift Coefficient: "
                For i = 0 To Num_Alpha
                    Temp_String_1 = FormatNumber(Lift_Coef(i, IRef), 3)
                    Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(15)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(11) & "Pitch Coefficient: "
                For i = 0 To Num_Alpha
                    Temp_String_1 = FormatNumber(Pitch_Mom_25(i, IRef), 3)
                    Temp_String = Temp_String & Space(8 - Len(Temp_String_1)) & Temp_String_1 & Space(15)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                My.Computer.FileSystem.WriteAllText(Default_Name, " " & ControlChars.NewLine, True)
                Temp_String = Space(15)
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(4) & "Surface" & Space(7) & "Press"
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(3) & "X" & Space(7) & "Y" & Space(3)
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(4) & "Velocity" & Space(6) & "Coeff"
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)

                Temp_String = Space(1) & "(x/c)" & Space(3) & "(y/c)"
                For i = 0 To Num_Alpha
                    Temp_String = Temp_String & Space(1) & "(ft/sec)" & Space(1) & "(m/sec)" & Space(6)
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
            End If

            ' One row per surface point, with points numbered from 1 to Foil_Data_Count. X is
            ' divided by the chord and shifted by 0.5. For example, X = -0.5 * Chord prints as
            ' 0.0000.
            For L = 1 To Foil_Data_Count(IRef)
                Temp_String_1 = FormatNumber(Air_Foil_Data_X(L, IRef) / Chord(IRef) + 0.5, 4)
                Temp_String = Temp_String_1 & Space(1)
                Temp_String_1 = FormatNumber(Air_Foil_Data_Y(L, IRef) / Chord(IRef), 4)
                ' A nonnegative number gets one leading space in place of a minus sign, so
                ' positive and negative values line up.
                If Mid(Temp_String_1, 1, 1) <> "-" Then Temp_String_1 = " " & Temp_String_1
                Temp_String = Temp_String & Temp_String_1 & Space(1)
                For i = 0 To Num_Alpha
                    ' For point L the velocity arrays are read at entry 2 * L - 1. For example, L
                    ' = 3 reads entry 5. Press_Coef and Boundary_Thickness use the same entry
                    ' below.
                    Temp_String_1 = FormatNumber(Velocity(2 * L - 1, i, IRef), 2)
                    If Mid(Temp_String_1, 1, 1) <> "-" Then Temp_String_1 = " " & Temp_String_1
                    ' Pads on the left until the decimal separator sits at position 6 or further
                    ' right. For example, " 12.34" has it at position 4, so two spaces are added
                    ' to give "   12.34". A string without a separator leaves the loop at once.
                    Do Until InStr(Temp_String_1, Decimal_Point) = 0 Or InStr(Temp_String_1, Decimal_Point) >= 6
                        Temp_String_1 = " " & Temp_String_1
                    Loop
                    Temp_String = Temp_String & Temp_String_1 & Space(1)
                    Temp_String_1 = FormatNumber(0.3048 * Velocity(2 * L - 1, i, IRef), 2)
                    If Mid(Temp_String_1, 1, 1) <> "-" Then Temp_String_1 = " " & Temp_String_1
                    ' The metric velocity is aligned the same way but to position 5, which makes
                    ' its field one character narrower than the feet-per-second field.
                    Do Until InStr(Temp_String_1, Decimal_Point) = 0 Or InStr(Temp_String_1, Decimal_Point) >= 5
                        Temp_String_1 = " " & Temp_String_1
                    Loop
                    Temp_String = Temp_String & Temp_String_1
                    Temp_String_1 = FormatNumber(Press_Coef(2 * L - 1, i, IRef), 3)
                    ' The pressure coefficient gets no sign space. Its separator is pushed to
                    ' position 4 or further right.
                    Do Until InStr(Temp_String_1, Decimal_Point) = 0 Or InStr(Temp_String_1, Decimal_Point) >= 4
                        Temp_String_1 = " " & Temp_String_1
                    Loop
                    Temp_String = Temp_String & Temp_String_1
                    If mnuViscous.Checked Then
                        ' Boundary thickness is divided by the chord and written to six decimals,
                        ' only in viscous mode, which matches the extra header column.
                        Temp_String_1 = FormatNumber(Boundary_Thickness(2 * L - 1, i, IRef) / Chord(IRef), 6)
                        Temp_String = Temp_String & Space(1) & Temp_String_1
                    End If
                Next i
                My.Computer.FileSystem.WriteAllText(Default_Name, Temp_String & ControlChars.NewLine, True)
            Next L

            ' Three lines holding a single space separate one airfoil's block from the next.
            My.Computer.FileSystem.WriteAllText(Default_Name, " " & ControlChars.NewLine, True)
            My.Computer.FileSystem.WriteAllText(Default_Name, " " & ControlChars.NewLine, True)
            My.Computer.FileSystem.WriteAllText(Default_Name, " " & ControlChars.NewLine, True)
        Next IRef
        ' Reached only when every airfoil block was written without error.
        SaveDirectoryInformation()

        Exit Sub
' The message shows the text of the runtime error. The file is not removed, so it may hold only
' part of the results.
Err_mnuFileSaveSurface_Click:
        MsgBox("The surface results could not be saved: " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

End Class
