' Handles the main form's menu commands and the smoothing buttons: switching analysis options,
' opening, creating, editing or respacing airfoil coordinates, adjusting angles of attack,
' smoothing points and saving the picture. Most handlers first put the clipboard image into
' Big_Picture so the last drawing stays visible while a modal dialog is open. After the dialog
' they act on shared flags that the dialogs set: ErrorFlag discards the airfoil by zeroing
' Foil_Data_Count(Airfoil), and Recalculation_Flag asks for new results or a redraw. Recalculation
' follows the checked mode: constant lift runs Calculate_Constant_Lift for each airfoil, wing mode
' runs Calculate_Wing_Lift, and otherwise Calculate runs with Recalculate_All_Flag raised.
' Smoothing is a sequence: mnuSmooth_Click saves the coordinates and shows the option buttons,
' then Smooth, Undo, Accept, Cancel and OK edit the points and then keep or restore them.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Toggles the check mark, then recomputes results in the current mode if an airfoil is loaded.
    ''' Any runtime error jumps to ErrorHandler, which reports the error number in a message box
    ''' instead of letting it propagate.
    ''' </summary>
    Public Sub mnuKarmanTsien_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuKarmanTsien.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        If mnuKarmanTsien.Checked = True Then
            mnuKarmanTsien.Checked = False
        Else
            mnuKarmanTsien.Checked = True
        End If

        ' Under Option Strict Off the point count is tested as a Boolean, so any nonzero count
        ' counts as a loaded airfoil.
        If Foil_Data_Count(Airfoil) Then
            ' Display leaves the last drawn view on the clipboard, so showing that image keeps the
            ' plot on screen while the form repaints.
            Big_Picture.Image = My.Computer.Clipboard.GetImage()

            Me.Refresh()

            ' If none of the three modes is checked, Reynolds number mode is chosen so that one of
            ' the branches below always applies.
            If mnuReynoldsNumber.Checked = False And mnuConstantLift.Checked = False And mnuWing.Checked = False Then mnuReynoldsNumber.Checked = True

            If mnuConstantLift.Checked = True Then

                ' In constant-lift mode the user confirms the lift settings before each airfoil,
                ' from index 0 to Num_Airfoil - 1, is recalculated.
                frmConstantLift.ShowDialog()
                Me.Refresh()

                For Index = 0 To Num_Airfoil - 1
                    Calculate_Constant_Lift(Index)
                Next Index

                ' Rescaling, Max_Display and Display come after the calculation so they work on
                ' its results. Clearing Recalculation_Flag marks the request as handled.
                Rescale_Alpha_Adjust_Bar()

                Max_Display()
                Display()
                Recalculation_Flag = False
            Else

                If mnuWing.Checked = True Then
                    ' Wing mode recalculates without showing a dialog here. Only Big_Picture is
                    ' refreshed first.
                    Big_Picture.Refresh()

                    Calculate_Wing_Lift()

                    Rescale_Alpha_Adjust_Bar()

                    Max_Display()
                    Display()
                    Recalculation_Flag = False
                Else

                    ' Recalculate_All_Flag is True only for the duration of this Calculate call
                    ' and is lowered right after it.
                    Recalculate_All_Flag = True
                    Calculate()
                    Recalculate_All_Flag = False
                End If
            End If
        End If

        Exit Sub
ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuKarmanTsien_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
    End Sub
	
	''' <summary>
	''' Keeps the picture only when an airfoil is loaded, but always shows the surface-conditions
	''' dialog. Results are recomputed only if data exists and the dialog set Recalculation_Flag.
	''' </summary>
	Public Sub mnuSurfaceCondtions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSurfaceCondtions.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        If Foil_Data_Count(Airfoil) <> 0 Then Big_Picture.Image = My.Computer.Clipboard.GetImage()

        Me.Refresh()

        frmSurfaceConditions.ShowDialog()
        Me.Refresh()

        ' Both operands are tested as nonzero. True converts to -1, so a count of 120 And True
        ' gives 120 and the block runs; with False the result is 0 and it is skipped.
        If (Foil_Data_Count(Airfoil)) And (Recalculation_Flag) Then

            If mnuReynoldsNumber.Checked = False And mnuConstantLift.Checked = False And mnuWing.Checked = False Then mnuReynoldsNumber.Checked = True

            If mnuConstantLift.Checked = True Then

                frmConstantLift.ShowDialog()
                Me.Refresh()

                For Index = 0 To Num_Airfoil - 1
                    Calculate_Constant_Lift(Index)
                Next Index

                Rescale_Alpha_Adjust_Bar()

                Max_Display()
                Display()
                Recalculation_Flag = False
            Else

                If mnuWing.Checked = True Then
                    Calculate_Wing_Lift()

                    Rescale_Alpha_Adjust_Bar()

                    Max_Display()
                    Display()
                    Recalculation_Flag = False
                Else

                    Recalculate_All_Flag = True
                    Calculate()
                    Recalculate_All_Flag = False
                End If
            End If
        End If

        Exit Sub
ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuSurfaceCondtions_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
    End Sub
	
    ''' <summary>
    ''' Draws the current view, asks for a file name and writes the clipboard image in the format
    ''' picked by the filter. It also moves Results_Directory to the chosen folder, so the next save
    ''' starts there.
    ''' </summary>
    Public Sub mnuSaveImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveImage.Click
        Dim Bit_Map As New Bitmap(Big_Picture.Width, Big_Picture.Height)
        Dim S As String
        Dim Index, Chars As Integer
        Dim File_Name As String

        If Foil_Data_Count(Airfoil) Then

            ' The dialog's suggested file name is the airfoil's header.
            File_Name = Header(Airfoil)
            ' Display draws the view that is shown and leaves it on the clipboard, which a print or
            ' a table may have cleared.
            Display()
            Me.Refresh()

            CommonDialog1Save.FileName = File_Name
            CommonDialog1Save.InitialDirectory = Airfoil_Directory
            CommonDialog1Save.Filter = "(*.jpg)|*.jpg| (*.bmp)|*.bmp| (*.gif)|*.gif"
            CommonDialog1Save.FilterIndex = 1

            ' Only this later assignment is in effect when the dialog opens.
            CommonDialog1Save.InitialDirectory = Results_Directory

            If CommonDialog1Save.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

                ' The image written is the clipboard content left by Display, not a capture of the
                ' control. The Bitmap made in the declaration is replaced here.
                Bit_Map = My.Computer.Clipboard.GetImage
                Data_File(Airfoil) = CommonDialog1Save.FileName
                S = Data_File(Airfoil)
                Chars = Len(S)
                ' Walks back from the end of the chosen path to the last backslash or slash (character
                ' code 92 or 47), so Results_Directory keeps the trailing separator. For example,
                ' "C:\Results\foil.jpg" gives "C:\Results\".
                Index = Asc(Mid(S, Chars, 1))
                While Index <> 92 And Index <> 47
                    Chars = Chars - 1
                    Index = Asc(Mid(S, Chars, 1))
                End While

                Results_Directory = Mid(S, 1, Chars)
                File_Name = CommonDialog1Save.FileName

                ' Filter positions 1, 2 and 3 map to JPEG, BMP and GIF in the filter's order, so
                ' the selected filter, not the typed extension, picks the encoding. Any other
                ' index writes nothing.
                If CommonDialog1Save.FilterIndex = 1 Then
                    Bit_Map.Save(File_Name, System.Drawing.Imaging.ImageFormat.Jpeg)
                ElseIf CommonDialog1Save.FilterIndex = 2 Then
                    Bit_Map.Save(File_Name, System.Drawing.Imaging.ImageFormat.Bmp)
                ElseIf CommonDialog1Save.FilterIndex = 3 Then
                    Bit_Map.Save(File_Name, System.Drawing.Imaging.ImageFormat.Gif)
                End If
            End If
        Else
        End If
    End Sub
	
	''' <summary>
	''' Toggles point markers and redraws only when data is loaded, so Display picks up the new
	''' check state.
	''' </summary>
	Public Sub mnuShowAirfoilPoints_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuShowAirfoilPoints.Click

        If mnuShowAirfoilPoints.Checked = True Then
            mnuShowAirfoilPoints.Checked = False
        Else
            mnuShowAirfoilPoints.Checked = True
        End If

        If Foil_Data_Count(Airfoil) Then
            Display()
        End If
    End Sub
	
    ''' <summary>
    ''' Shows the rename dialog and redraws only when it set Recalculation_Flag, then clears the
    ''' flag.
    ''' </summary>
    Public Sub mnuRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRename.Click
        If Foil_Data_Count(Airfoil) Then

            Big_Picture.Image = My.Computer.Clipboard.GetImage()

            Me.Refresh()
            frmRename.ShowDialog()
            Me.Refresh()
            Application.DoEvents() ' Under Mono the old picture is repainted later; let that happen before drawing.

            If Recalculation_Flag Then
                Display()
                Recalculation_Flag = False
            End If
        End If
    End Sub
	
    ''' <summary>
    ''' Shows the display-options dialog and always redraws afterwards, even when no airfoil is
    ''' loaded.
    ''' </summary>
    Public Sub mnuGraphicOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphicOptions.Click

        Big_Picture.Image = My.Computer.Clipboard.GetImage()

        Me.Refresh()
        frmDisplayOptions.ShowDialog()
        Me.Refresh()
        Application.DoEvents() ' Under Mono the blank picture set by OK is painted later; let that happen before drawing.

        Display()
    End Sub
	
    ''' <summary>
    ''' Inviscid and viscous work as a pair of exclusive choices. Either one also resets the mode to
    ''' Reynolds number, dropping constant-lift and wing mode, before a full recalculation.
    ''' </summary>
    Public Sub mnuInviscid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInviscid.Click

        mnuInviscid.Checked = True
        mnuViscous.Checked = False
        mnuReynoldsNumber.Checked = True
        mnuConstantLift.Checked = False
        mnuWing.Checked = False

        If Foil_Data_Count(Airfoil) Then

            Big_Picture.Image = My.Computer.Clipboard.GetImage()

            Me.Refresh()

            Recalculate_All_Flag = True
            Calculate()
            Recalculate_All_Flag = False
        End If
    End Sub
	
    ''' <summary>
    ''' Mirrors mnuInviscid_Click with the viscous choice checked.
    ''' </summary>
    Public Sub mnuViscous_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViscous.Click

        mnuInviscid.Checked = False
        mnuViscous.Checked = True
        mnuReynoldsNumber.Checked = True
        mnuConstantLift.Checked = False
        mnuWing.Checked = False

        If Foil_Data_Count(Airfoil) Then

            Big_Picture.Image = My.Computer.Clipboard.GetImage()

            Me.Refresh()

            Recalculate_All_Flag = True
            Calculate()
            Recalculate_All_Flag = False
        End If
    End Sub
	
    ''' <summary>
    ''' Sizes the angle-of-attack dialog against the main form and fills it with the current angles
    ''' in degrees, then shows it. Afterwards it resets Alpha_Adjust_Bar and recalculates in the
    ''' checked mode if the dialog set Recalculation_Flag.
    ''' </summary>
    Public Sub mnuAlpha_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAlpha.Click
        On Error GoTo ErrorHandler

        Dim Min As Double
        Dim Min_Index As Integer
        Dim Max As Double
        Dim Max_Index As Integer
        Dim Index As Integer

        If Foil_Data_Count(Airfoil) Then

            Big_Picture.Image = My.Computer.Clipboard.GetImage()

            frmAngleOfAttackAdjustment.Top = Me.Top + 20
            frmAngleOfAttackAdjustment.Left = Me.Left + 20
            frmAngleOfAttackAdjustment.Height = Me.Height - 60
            ' Width keeps an 8.5 to 11 ratio to the main form's height: a height of 770 gives a
            ' width of 595.
            frmAngleOfAttackAdjustment.Width = 8.5 * Me.Height / 11

            ' In constant-lift or wing mode, the start, end, angle-change and reset controls are
            ' disabled. Number_Change_Bar stays enabled.
            If (mnuConstantLift.Checked = True) Or (mnuWing.Checked = True) Then
                frmAngleOfAttackAdjustment.Min_Select.Enabled = False
                frmAngleOfAttackAdjustment.Max_Select.Enabled = False
                frmAngleOfAttackAdjustment.Angle_Change_Bar.Enabled = False
                frmAngleOfAttackAdjustment.Reset_All.Enabled = False
            Else
                frmAngleOfAttackAdjustment.Min_Select.Enabled = True
                frmAngleOfAttackAdjustment.Max_Select.Enabled = True
                frmAngleOfAttackAdjustment.Angle_Change_Bar.Enabled = True
                frmAngleOfAttackAdjustment.Reset_All.Enabled = True
            End If

            ' New_Num_Alpha starts at the current count, so the dialog begins from the existing
            ' number of angles.
            New_Num_Alpha = Num_Alpha

            If (mnuConstantLift.Checked = True) Or (mnuWing.Checked = True) Then

                ' Starting from 20 degrees, this keeps the smallest first angle Alpha(0, Index)
                ' over all airfoils, with its index in Min_Index. For first angles of 2 and -1
                ' degrees it ends at -1 with Min_Index = 1. If every first angle is above 20
                ' degrees, Min_Index stays 0.
                Max = 20 * Degree
                For Index = 0 To Num_Airfoil - 1

                    If Max > Alpha(0, Index) Then
                        Max = Alpha(0, Index)
                        Min_Index = Index
                    End If
                Next Index

                ' Likewise keeps the largest last angle, starting from -20 degrees, with its index
                ' in Max_Index.
                Min = -20 * Degree
                For Index = 0 To Num_Airfoil - 1

                    If Min < Alpha(Num_Alpha, Index) Then
                        Min = Alpha(Num_Alpha, Index)
                        Max_Index = Index
                    End If
                Next Index

                ' Builds Num_Alpha equal steps in degrees across the combined range. With a first
                ' angle of -1, a last angle of 12 and Num_Alpha = 13, each step is 1 degree,
                ' giving -1, 0, … 12.
                Angle(0) = Alpha(0, Min_Index) / Degree
                For Index = 1 To Num_Alpha
                    Angle(Index) = Angle(Index - 1) + (Alpha(Num_Alpha, Max_Index) - Alpha(0, Min_Index)) / Degree / Num_Alpha
                Next Index
            Else
                ' In Reynolds number mode the listed angles are those of airfoil 0.
                For Index = 0 To Num_Alpha
                    Angle(Index) = Alpha(Index, 0) / Degree
                Next Index
            End If

            frmAngleOfAttackAdjustment.Angle_Display.Text = FormatNumber(Angle(0), 2)
            ' The bar works in hundredths of a degree offset by 8 degrees, so -2.5 degrees gives
            ' 550.
            frmAngleOfAttackAdjustment.Angle_Change_Bar.Value = 800 + 100 * Angle(0)
            ' Shows Num_Alpha + 1 because angle indices run from 0 to Num_Alpha.
            frmAngleOfAttackAdjustment.Num_Alpha_Display.Text = FormatNumber(Num_Alpha + 1, 0)
            frmAngleOfAttackAdjustment.Number_Change_Bar.Value = Num_Alpha
            ' Cleared before the dialog opens, so only changes made in the dialog trigger the
            ' recalculation below.
            Recalculation_Flag = False

            mnuAlpha.Checked = True

            frmAngleOfAttackAdjustment.ShowDialog()
            Me.Refresh()

            ' Rescale_Flag is True only while the bar's Maximum and Value are set by code.
            Rescale_Flag = True
            ' Maximum spans airfoil 0's angle range in hundredths of a degree, plus LargeChange -
            ' 1, because a scroll bar's highest reachable value is Maximum - LargeChange + 1. A
            ' range of -4 to 16 degrees gives 2000 + LargeChange - 1.
            Alpha_Adjust_Bar.Maximum = CInt((Alpha(Num_Alpha, 0) - Alpha(0, 0)) * 100 / Degree + Alpha_Adjust_Bar.LargeChange - 1)
            ' Value counts down from the last angle. With a range of -4 to 16 degrees and A_O_A at
            ' 4 degrees, the value is 1600 - 400 = 1200. It is converted to text with Str and back
            ' to an integer with CInt.
            Alpha_Adjust_Bar.Value = CInt(Str(100 * Alpha(Num_Alpha, 0) / Degree - A_O_A * 100 / Degree))
            Rescale_Flag = False

            If Recalculation_Flag = True Then

                If mnuReynoldsNumber.Checked = False And mnuConstantLift.Checked = False And mnuWing.Checked = False Then mnuReynoldsNumber.Checked = True

                If mnuReynoldsNumber.Checked = True Then
                    ' Every angle gets the first Reynolds number, and its free-stream speed comes
                    ' from Re = Rho·V·Chord / Viscosity. For example, Re 1,000,000, viscosity
                    ' 1.8e-5, Rho 1.2 and chord 0.3 give V = 18 / 0.36 = 50.
                    Initialize()

                    For Index = 1 To Num_Alpha
                        Reynolds(Index, Airfoil) = Reynolds(Index - 1, Airfoil)
                        Free_Stream(Index, Airfoil) = Reynolds(Index, Airfoil) * Viscosity / (Rho * Chord(Airfoil))
                    Next Index

                    Recalculate_All_Flag = True
                    Calculate()
                    Recalculate_All_Flag = False

                    Max_Display()
                    Display()
                    Recalculation_Flag = False
                Else

                    If mnuConstantLift.Checked = True Then

                        frmConstantLift.ShowDialog()
                        Me.Refresh()

                        For Index = 0 To Num_Airfoil - 1
                            Calculate_Constant_Lift(Index)
                        Next Index

                        Rescale_Alpha_Adjust_Bar()

                        Max_Display()
                        Display()
                        Recalculation_Flag = False
                    Else

                        If mnuWing.Checked = True Then

                            ' In this handler wing mode shows the wing dialog before
                            ' Calculate_Wing_Lift, unlike the Kármán–Tsien and surface-condition
                            ' handlers.
                            frmWing.ShowDialog()
                            Me.Refresh()

                            Calculate_Wing_Lift()

                            Rescale_Alpha_Adjust_Bar()

                            Max_Display()
                            Display()
                            Recalculation_Flag = False
                        Else

                            Display()
                        End If
                    End If
                End If
            Else

                ' Without a recalculation request the view is only redrawn.
                Display()
            End If
        End If

        Exit Sub
ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuAlpha_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
    End Sub
	
''' <summary>
''' Requires loaded data. After the spacing dialog, ErrorFlag discards the airfoil,
''' Recalculation_Flag resets flap and modification settings and rechooses the calculation, and
''' otherwise the view is only redrawn.
''' </summary>
Sub mnuCoordinateSpacing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCoordinateSpacing.Click
        On Error GoTo ErrorHandler

        If Foil_Data_Count(Airfoil) = 0 Then
            MsgBox("No airfoil data is available to modify.")
            Exit Sub
        End If

        Big_Picture.Image = My.Computer.Clipboard.GetImage()

        Me.Refresh()
        frmCoordinateSpacing.ShowDialog()
        Me.Refresh()
        Application.DoEvents() ' Under Mono the cleared picture is repainted later; let that happen before drawing.

        If ErrorFlag Then
            ' A zero count makes every Foil_Data_Count check in these handlers treat the airfoil
            ' as absent. ErrorFlag is cleared so the next dialog starts without it.
            Foil_Data_Count(Airfoil) = 0
            ErrorFlag = False
            Exit Sub
        End If

        If Recalculation_Flag Then
            ' Flap and modification settings are reset before Airfoil_Calculation_Option runs on
            ' the new coordinates.
            Reset_Flap_Parameters()
            Reset_Modification_Parameters()
            Airfoil_Calculation_Option()
        Else
            Display()
        End If

        Exit Sub
ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuCoordinateSpacing_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
    End Sub
	
    ''' <summary>
    ''' Enters smoothing mode on the velocity view and prepares the option buttons. It saves the
    ''' airfoil so Cancel can restore it.
    ''' </summary>
    Public Sub mnuSmooth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSmooth.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        If Foil_Data_Count(Airfoil) = 0 Then
            MsgBox("No airfoil data is available to modify.")
            Exit Sub
        End If

        Me.Refresh()

        ' mnuSmoothSelected marks smoothing as active. The user's point setting is kept in
        ' ShowPoints for Cancel and OK to restore, while points are forced on and the graph menus
        ' are locked on velocity.
        mnuSmoothSelected = True
        ShowPoints = mnuShowAirfoilPoints.Checked
        mnuShowAirfoilPoints.Checked = True
        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = True
        mnuGraphGamma.Checked = False

        mnuGraphBoundary.Enabled = False
        mnuGraphPressure.Enabled = False
        mnuGraphPressure2.Enabled = False
        mnuGraphVelocity.Enabled = False
        mnuGraphGamma.Enabled = False

        OptionButton0.Visible = True
        OptionButton1.Visible = True
        OptionButton2.Visible = True
        OptionButton3.Visible = True
        OptionButton4.Visible = True
        OptionButton5.Visible = True
        ' Buttons 0 to 5 become Smooth, Undo, Accept, a blank unused button, Cancel and OK. At
        ' this point only Cancel is enabled.
        OptionButton0.Text = "Smooth"
        OptionButton1.Text = "Undo"
        OptionButton2.Text = "Accept"
        OptionButton3.Text = ""
        OptionButton4.Text = "Cancel"
        OptionButton5.Text = "OK"
        OptionButton0.Enabled = False
        OptionButton1.Enabled = False
        OptionButton2.Enabled = False
        OptionButton3.Enabled = False
        OptionButton4.Enabled = True
        OptionButton5.Enabled = False
        Application.DoEvents() ' Under Mono the newly shown buttons repaint the picture later; let that happen before drawing.

        ' The 1-based _Save arrays and the saved count let OptionButton4_Click put the airfoil
        ' back exactly as it was before smoothing.
        Foil_Data_Count_Save = Foil_Data_Count(Airfoil)

        For Index = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X_Save(Index) = Air_Foil_Data_X(Index, Airfoil)
            Air_Foil_Data_Y_Save(Index) = Air_Foil_Data_Y(Index, Airfoil)

            SmoothSelected(Index) = False
        Next Index

        ' The selection range is reset to 0..0 and every point is unmarked.
        SmoothFirst = 0
        SmoothLast = 0
        For Index = 1 To Foil_Data_Count(Airfoil)
            SmoothSelected(Index) = False
        Next Index

        Display()

        ' Sets scale and centre for the velocity view. A picture 800 wide gives Scale_Factor 760
        ' and Center_X 400; Center_Y is the fraction Center_Y_Velocity of the height.
        Scale_Factor = 0.95 * Big_Picture.Width
        Center_X = Big_Picture.Width / 2
        Center_Y = Big_Picture.Height * Center_Y_Velocity

        ' Calculate_Smooth runs after the scale and centre are set, and the view is drawn again
        ' with its results.
        Calculate_Smooth()
        Display()

        Exit Sub
ErrorHandler:
        ' Leaves smoothing mode flagged off before reporting the error.
        mnuSmoothSelected = False
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuSmooth_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
    End Sub
	
    ''' <summary>
    ''' Applies Smooth, then enables Undo and Accept and disables Smooth until Undo. It redraws the
    ''' view, marks each selected point between SmoothFirst and SmoothLast, and draws the selected
    ''' line over it.
    ''' </summary>
    Private Sub OptionButton0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton0.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        Smooth()
        OptionButton0.Enabled = False
        OptionButton1.Enabled = True
        OptionButton2.Enabled = True
        OptionButton3.Enabled = False
        OptionButton4.Enabled = True

        Display()

        For Index = SmoothFirst To SmoothLast
            If SmoothSelected(Index) Then
                CoordinateDraw(Index)
            End If
        Next Index

        SelectedLineDraw()

        Exit Sub
ErrorHandler:
        ' Errors go to SaveAllParametersOnError with a label naming this step.
        SaveAllParametersOnError("Smooth")
    End Sub
	
    ''' <summary>
    ''' Copies coordinates back from Save_X_Data and Save_Y_Data, recomputes with Calculate_Smooth,
    ''' and redraws with the selection still marked.
    ''' </summary>
    Private Sub OptionButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton1.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        For Index = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(Index, Airfoil) = Save_X_Data(Index)
            Air_Foil_Data_Y(Index, Airfoil) = Save_Y_Data(Index)
        Next Index

        Calculate_Smooth()

        ' If Calculate_Smooth set ErrorFlag, the airfoil is discarded and the buttons are left as
        ' they were.
        If ErrorFlag Then
            Foil_Data_Count(Airfoil) = 0
            Exit Sub
        End If

        Display()

        For Index = SmoothFirst To SmoothLast
            If SmoothSelected(Index) Then
                CoordinateDraw(Index)
            End If
        Next Index

        SelectedLineDraw()

        ' After Undo, only Smooth and Cancel are available.
        OptionButton0.Enabled = True
        OptionButton1.Enabled = False
        OptionButton2.Enabled = False
        OptionButton3.Enabled = False
        OptionButton4.Enabled = True

        Exit Sub
ErrorHandler:
        SaveAllParametersOnError("SmoothUndo")
    End Sub
	
    ''' <summary>
    ''' Keeps the smoothed points and flags a recalculation. It clears the selection and leaves only
    ''' Cancel and OK enabled.
    ''' </summary>
    Private Sub OptionButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton2.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        Recalculation_Flag = True

        For Index = 1 To Foil_Data_Count(Airfoil)
            SmoothSelected(Index) = False
        Next Index

        SmoothFirst = 0
        SmoothLast = 0
        For Index = 1 To Foil_Data_Count(Airfoil)
            SmoothSelected(Index) = False
        Next Index

        Display()

        OptionButton0.Enabled = False
        OptionButton1.Enabled = False
        OptionButton2.Enabled = False
        OptionButton3.Enabled = False
        OptionButton4.Enabled = True
        OptionButton5.Enabled = True

        Exit Sub
ErrorHandler:
        SaveAllParametersOnError("SmoothAccept")
    End Sub
	
    ''' <summary>
    ''' Leaves smoothing mode by unlocking the graph menus on velocity and hiding the buttons. It
    ''' then restores the saved count and coordinates, so even accepted smoothing is dropped, and
    ''' recalculates.
    ''' </summary>
    Private Sub OptionButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton4.Click
        On Error GoTo ErrorHandler

        Dim Index As Integer

        mnuSmoothSelected = False

        mnuGraphBoundary.Enabled = True
        mnuGraphPressure.Enabled = True
        mnuGraphPressure2.Enabled = True
        mnuGraphVelocity.Enabled = True
        mnuGraphGamma.Enabled = True

        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = True
        mnuGraphGamma.Checked = False

        OptionButton0.Visible = False
        OptionButton1.Visible = False
        OptionButton2.Visible = False
        OptionButton3.Visible = False
        OptionButton4.Visible = False
        OptionButton5.Visible = False

        SmoothFirst = 0
        SmoothLast = 0

        For Index = 1 To Foil_Data_Count(Airfoil)
            SmoothSelected(Index) = False
        Next Index

        Display()

        ' The count is restored first, so the copy loop covers the original number of points.
        Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
        For Index = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(Index, Airfoil) = Air_Foil_Data_X_Save(Index)
            Air_Foil_Data_Y(Index, Airfoil) = Air_Foil_Data_Y_Save(Index)
        Next Index

        ' Restores the point display the user had before smoothing began.
        mnuShowAirfoilPoints.Checked = ShowPoints
        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()

        Exit Sub
ErrorHandler:
        SaveAllParametersOnError("SmoothCancel")
    End Sub
	
    ''' <summary>
    ''' Ends smoothing like OptionButton4_Click, but keeps the current coordinates and sets
    ''' Recalculation_Flag instead of restoring the saved points.
    ''' </summary>
    Private Sub OptionButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton5.Click
        On Error GoTo ErrorHandler

        Recalculation_Flag = True

        mnuSmoothSelected = False

        mnuGraphBoundary.Enabled = True
        mnuGraphPressure.Enabled = True
        mnuGraphPressure2.Enabled = True
        mnuGraphVelocity.Enabled = True
        mnuGraphGamma.Enabled = True

        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = True
        mnuGraphGamma.Checked = False

        OptionButton0.Visible = False
        OptionButton1.Visible = False
        OptionButton2.Visible = False
        OptionButton3.Visible = False
        OptionButton4.Visible = False
        OptionButton5.Visible = False

        mnuShowAirfoilPoints.Checked = ShowPoints
        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()

        Exit Sub
ErrorHandler:
        SaveAllParametersOnError("SmoothOK")
    End Sub
	
    ''' <summary>
    ''' After frmCreate the result is handled in order: ErrorFlag discards the airfoil, a zero count
    ''' stops, no recalculation request only redraws, and otherwise settings are reset and the
    ''' calculation is rechosen.
    ''' </summary>
    Sub mnuCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreate.Click
        Me.Refresh()
        frmCreate.ShowDialog()
        Me.Refresh()
        If ErrorFlag Then
            Foil_Data_Count(Airfoil) = 0
            ErrorFlag = False
            Exit Sub
        End If

        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub

        If Recalculation_Flag = False Then
            Display()
            Exit Sub
        End If

        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()
    End Sub
	
    ''' <summary>
    ''' With no data it only refreshes the picture. The menu item is checked only while frmInput is
    ''' open, and the result is handled in the same order as in mnuCreate_Click.
    ''' </summary>
    Private Sub mnuEditCoordinateData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCoordinateData.Click

        If Foil_Data_Count(Airfoil) = 0 Then Big_Picture.Refresh() : Exit Sub

        mnuEditCoordinateData.Checked = True
        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        frmInput.ShowDialog()
        Me.Refresh()
        mnuEditCoordinateData.Checked = False

        If ErrorFlag Then
            Foil_Data_Count(Airfoil) = 0
            ErrorFlag = False
            Exit Sub
        End If

        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub

        If Recalculation_Flag = False Then
            Display()
            Exit Sub
        End If

        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()
    End Sub
	
    ''' <summary>
    ''' Keeps the picture only when nothing is loaded yet, then shows frmInput. The result is
    ''' handled in the same order as in mnuCreate_Click.
    ''' </summary>
    Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
        If Foil_Data_Count(Airfoil) = 0 Then
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
        End If

        frmInput.ShowDialog()
        Me.Refresh()

        If ErrorFlag Then
            Foil_Data_Count(Airfoil) = 0
            ErrorFlag = False
            Exit Sub
        End If

        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub

        If Recalculation_Flag = False Then
            Display()
            Exit Sub
        End If

        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()
    End Sub

    ''' <summary>
    ''' Same as mnuFileOpen_Click, except that mnuFileOpenDXF is checked only while frmInput is
    ''' open.
    ''' </summary>
    Public Sub mnuFileOpenDXF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpenDXF.Click
        If Foil_Data_Count(Airfoil) = 0 Then Big_Picture.Image = My.Computer.Clipboard.GetImage() : Me.Refresh()

        mnuFileOpenDXF.Checked = True
        frmInput.ShowDialog()
        Me.Refresh()
        mnuFileOpenDXF.Checked = False

        If ErrorFlag Then
            Foil_Data_Count(Airfoil) = 0
            ErrorFlag = False
            Exit Sub
        End If

        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub

        If Recalculation_Flag = False Then
            Display()
            Exit Sub
        End If

        Reset_Flap_Parameters()
        Reset_Modification_Parameters()
        Airfoil_Calculation_Option()
    End Sub

End Class
