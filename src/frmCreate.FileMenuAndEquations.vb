' Handles frmCreate's airfoil menu actions and holds the numeric core of the inverse design. The
' menu actions load a built-in design, open and save .apm parameter files and open help. One
' snapshot of the current airfoil's parameters, written by Save_Parameters and read by
' Restore_Parameters, is what the error paths fall back to. P_Function turns the velocity
' distribution into P values, Equation_13 to Equation_15 integrate them with the trapezoid rule,
' and Converge_Equation13 runs a secant search on one surface's pressure recovery. Every parameter
' array is indexed by the shared Airfoil index, and mnuUpper.Checked picks which surface is
' mirrored or converged.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Loads the built-in non-symmetric design, clears the Default1 menu check, snapshots the
	''' values, then regenerates and redraws the airfoil with the upper surface's front control
	''' selected.
	''' </summary>
	Public Sub mnuAirfoilDefault2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilDefault2.Click
		On Error GoTo Create_Airfoil_Error

		Header(Airfoil) = "Default Non-symmetric"
		Airfoil_Name.Text = Header(Airfoil)
		mnuAirfoilDefault1.Checked = False
		mnuAirfoilDefault2.Checked = True
		ContinuousDisplay_Option = True
		ContinuousSlope_Option = True
		TrailingEdgeAdjust_Option = True
		Symmetric_Create_Option = False
		' Option_Flag_Set runs before the parameters are written, so it sees only the option flags
		' set just above.
		Option_Flag_Set()
		End_V(Airfoil) = 0.7889
		End_Slope_Top(Airfoil) = 0.223
		Top_Pressure_Recovery(Airfoil) = 1.32025799520163
		Top_Pressure_Recovery_Slope(Airfoil) = 0.9369
		End_Slope_Bottom(Airfoil) = -0.091
		Bottom_Pressure_Recovery(Airfoil) = 1.12083328126481
		Bottom_Pressure_Recovery_Slope(Airfoil) = -0.7948
		Alpha_Zero(Airfoil) = 0.0400988316564158
		Slope(1, Airfoil) = 0.0716197251249175
		Theta_Slope(1, Airfoil) = 19
		Slope(2, Airfoil) = 0.0795774723610194
		Theta_Slope(2, Airfoil) = 36
		Slope(3, Airfoil) = 0.0994718404512743
		Theta_Slope(3, Airfoil) = 38
		Slope(4, Airfoil) = 0.111408461305427
		Theta_Slope(4, Airfoil) = 40
		Slope(5, Airfoil) = 0.159154944722039
		Theta_Slope(5, Airfoil) = 42
		Slope(6, Airfoil) = 0.238732417083058
		Theta_Slope(6, Airfoil) = 44
		Slope(7, Airfoil) = - 0.635346539330379
		Theta_Slope(7, Airfoil) = 49
		Slope(8, Airfoil) = - 0.00397887361805097
		Theta_Slope(8, Airfoil) = 51
		Slope(9, Airfoil) = 0.0198943680902549
		Theta_Slope( 9, Airfoil) = 53
		Slope(10, Airfoil) = 0.0318309889444078
		Theta_Slope(10, Airfoil) = 61
		Slope(11, Airfoil) = 0.0318309889444078
		Theta_Slope(11, Airfoil) = 66
		Slope(12, Airfoil) = 0.0318309889444078
		Theta_Slope(12, Airfoil) = 75
		Update_Bars()
		' The snapshot is taken before generation, so a later failure restores these defaults
		' rather than the design that was shown before.
		Save_Parameters()
		Velocity_Profile()
		Generate_Airfoil()
		' On a generation error the method stops here; the header, menu checks and options set
		' above stay changed and Modified_Airfoil_Flag is not cleared.
		If ErrorFlag = True Then Exit Sub
		Front_Control = True
		mnuUpper.Checked = True
		First.Checked = True
		Recovery_Control = False
		Velocity_Draw()
		Modified_Airfoil_Flag = False
		Exit Sub
		
Create_Airfoil_Error: 
        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.mnuAirfoilDefault2_Click subroutine." & vbCrLf & "Please report all errors to support@designsoftware.example")
	End Sub
	
	''' <summary>
	''' Reads an .apm file into the current airfoil's parameters, detects whether it is symmetric
	''' and has continuous slopes, then regenerates and redraws the airfoil.
	''' </summary>
	Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
		Dim T As String
		Dim I, J As Integer
		' Captured before anything changes so the error handler can put the previous name back in
		' the text box.
		Dim Header_Before As String = Header(Airfoil)

		On Error GoTo Open_file_error
		CommonDialog1Open.ShowReadOnly = False
		CommonDialog1Open.InitialDirectory = Design_Directory
		CommonDialog1Open.Filter = "Data Files (*.apm) |*.apm| All Files (*.*)|*.*"
		CommonDialog1Open.FilterIndex = 1
		CommonDialog1Open.RestoreDirectory = False

		If (CommonDialog1Open.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
            CommonDialog1Open.FileName = ""
            Exit Sub
        End If

        ' The file name is stored before any read, so the error message can name the file that
        ' failed.
        Data_File(Airfoil) = CommonDialog1Open.FileName

        T = CommonDialog1Open.FileName
		
		' Scans back to the last backslash or slash. The stored directory keeps that trailing separator.
		I = Len(T)
		While Asc(Mid(T, I, 1)) <> Asc("\") And Asc(Mid(T, I, 1)) <> Asc("/")
			I = I - 1
		End While
		Design_Directory = Mid(T, 1, I)

		If Data_File(Airfoil) = "" Then Exit Sub

		' File number 1 is fixed. The values below are read in exactly the order mnuFileSave_Click
		' writes them, so changing one side means changing the other.
		FileOpen(1, Data_File(Airfoil), OpenMode.Input)
		
		Header(Airfoil) = LineInput(1)
		Airfoil_Name.Text = Header(Airfoil)
		'Input number line contains foil shape controls
		Input(1, End_V(Airfoil))
		Input(1, End_Slope_Top(Airfoil))

        Input(1, Top_Pressure_Recovery(Airfoil))
		Input(1, Top_Pressure_Recovery_Slope(Airfoil))

        Input(1, End_Slope_Bottom(Airfoil))

        Input(1, Bottom_Pressure_Recovery(Airfoil))
		Input(1, Bottom_Pressure_Recovery_Slope(Airfoil))
		
		Input(1, Alpha_Zero(Airfoil))
		
		'open top of airfoil information
		For I = 1 To 12 'top
      ' Each pass reads one Slope and Theta_Slope pair. Entries 1 to 6 belong to the top surface
      ' and 7 to 12 to the bottom.
      Input(1, Slope(I, Airfoil))
			Input(1, Theta_Slope(I, Airfoil)) 'top
		Next 
		FileClose(1)
		Form1.SaveDirectoryInformation()
		
		' Snapshots the values just loaded, so a later Restore_Parameters returns to this file's
		' design.
		Save_Parameters()
		
		Symmetric_Create_Option = False
		' The design counts as symmetric only when Alpha_Zero is near zero, both pressure
		' recoveries are equal, and the recovery slopes and end slopes are exact opposites.
		If Math.Abs(Alpha_Zero(Airfoil)) < 0.000001 And Math.Abs(Bottom_Pressure_Recovery(Airfoil) - Top_Pressure_Recovery(Airfoil)) < 0.0000000001 And Math.Abs(Bottom_Pressure_Recovery_Slope(Airfoil) + Top_Pressure_Recovery_Slope(Airfoil)) < 0.0000000001 And Math.Abs(End_Slope_Bottom(Airfoil) + End_Slope_Top(Airfoil)) < 0.0000000001 Then
			Symmetric_Create_Option = True
			J = 12
            'for symmetric airfoils, both chamber line and thickness must not change slope at the LE.  Theta-slope top must = Theta-Slope-Bottom.
            For I = 1 To 6
                If System.Math.Abs(Slope(J, Airfoil) + Slope(I, Airfoil)) > 0.0000000001 Or Not ((Foil_Data_Count(Airfoil) - Theta_Slope(J, Airfoil) - Theta_Slope(I, Airfoil)) = -1) Then
                    Symmetric_Create_Option = False
                End If
                J = J - 1
            Next I
		End If
		
	
		'if airfoil has opposing slopes (tab type airfoil), then turn of the ContinuousSlope_Option option
		ContinuousSlope_Option = True
        ' Top slopes 1 to 6 must never decrease from one entry to the next. Any drop, such as 0.2
        ' followed by 0.1, turns the continuous-slope option off.
        For J = 5 To 1 Step -1
			If Slope(J, Airfoil) > Slope(J + 1, Airfoil) Then
				ContinuousSlope_Option = False
			End If
		Next J

        ' Bottom slopes 7 to 12 follow the same non-decreasing rule. Entries 6 and 7 are never
        ' compared with each other.
        For J = 8 To 12
            If Slope(J, Airfoil) < Slope(J - 1, Airfoil) Then
                ContinuousSlope_Option = False
            End If
        Next J

        mnuAirfoilDefault1.Checked = False
		mnuAirfoilDefault2.Checked = False

		' Option_Flag_Set runs after both option tests, so it sees the detected symmetric and
		' continuous-slope values.
		Option_Flag_Set()


		ContinuousDisplay_Option = True

		Update_Bars()

		Velocity_Profile()
		
		Generate_Airfoil()

		Front_Control = True
		mnuUpper.Checked = True
		First.Checked = True
		Recovery_Control = False
		Velocity_Draw()

        Modified_Airfoil_Flag = False

        Exit Sub
' Reached on any read or processing error. It closes the file, restores the previous name in the
' text box and falls back to the last snapshot.
open_file_error: 
		MsgBox("The file " & Data_File(Airfoil) & " could not be read." & vbCrLf & Err.Description & vbCrLf & "The last good design is restored.")
		FileClose(1)
		Airfoil_Name.Text = Header_Before
		Restore_Parameters()
    End Sub
	
	''' <summary>
	''' Writes the current airfoil's parameters to an .apm file chosen in the dialog. The header
	''' becomes the suggested file name, so an unnamed airfoil is refused.
	''' </summary>
	Public Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Click
		Dim Pos As Integer
		Dim Dir As String
		Dim DA As String 'dashed header (Airfoil) name
		
		On Error GoTo Error1

		If Header(Airfoil) = "" Then
			MsgBox("The airfoil has not been named." & vbCrLf & "Please name it.")
			Exit Sub
		End If
		
		' For example, the header "Test" is offered as "Test.apm" in the save dialog.
		DA = Header(Airfoil) & ".apm"
		
		CommonDialog1Save.FileName = DA
		CommonDialog1Save.InitialDirectory = Design_Directory
		CommonDialog1Save.Filter = "Data Files (*.apm) |*.apm| All Files (*.*)|*.*"
		CommonDialog1Save.FilterIndex = 1
		CommonDialog1Save.RestoreDirectory = False

		If (CommonDialog1Save.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
            Exit Sub
        End If
        Data_File(Airfoil) = CommonDialog1Save.FileName

        ' Same backward scan as in mnuFileOpen_Click. Design_Directory keeps the trailing
        ' separator.
        Dir = Data_File(Airfoil)
		Pos = Len(Dir)
		While Asc(Mid(Dir, Pos, 1)) <> Asc("\") And Asc(Mid(Dir, Pos, 1)) <> Asc("/")
			Pos = Pos - 1
		End While
		Design_Directory = Mid(Dir, 1, Pos)
		
		
		DA = CommonDialog1Save.FileName
        If DA = "" Then Exit Sub
		FileOpen(1, DA, OpenMode.Output)
		' The header goes on its own line because mnuFileOpen_Click reads it with LineInput.
		PrintLine(1, Header(Airfoil))
        PrintLine(1, End_V(Airfoil))
		PrintLine(1, End_Slope_Top(Airfoil))
		' The recovery value and its slope share one line. The two Slope/Theta_Slope values in the
		' loop below are paired the same way.
		PrintLine(1, Top_Pressure_Recovery(Airfoil), Top_Pressure_Recovery_Slope(Airfoil))
        PrintLine(1, End_Slope_Bottom(Airfoil))
		PrintLine(1, Bottom_Pressure_Recovery(Airfoil), Bottom_Pressure_Recovery_Slope(Airfoil))
		PrintLine(1, Alpha_Zero(Airfoil))

		For Pos = 1 To 12
			PrintLine(1, Slope(Pos, Airfoil), Theta_Slope(Pos, Airfoil))
        Next Pos
        FileClose(1)
        Form1.SaveDirectoryInformation()

        ' Only a completed write clears the modified flag. A cancelled dialog or an error leaves
        ' it set.
        Modified_Airfoil_Flag = False

        Exit Sub

Error1: MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.mnuFileSave_Click subroutine." & vbCrLf & "Please report all errors to support@designsoftware.example")
	End Sub
	
	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		' Replaces Form1's big picture with the current clipboard image before the help page is
		' launched.
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		
		' Start the Windows Help Viewer at the specified HTML page.

		ShellExecute(0, Nothing, "HelpInverseModel.htm", Nothing, Current_Directory & "Help\", 1)
		
	End Sub
	
	''' <summary>
	''' Copies the current airfoil's parameters into a single set of Save_* variables. Each call
	''' overwrites the previous snapshot, whichever airfoil index it came from.
	''' </summary>
	Private Sub Save_Parameters()
		Dim I As Integer

        On Error GoTo Save_Parameters_Error
        Save_End_V = End_V(Airfoil)
        Save_End_Slope_Top = End_Slope_Top(Airfoil)
        Save_Top_Pressure_Recovery = Top_Pressure_Recovery(Airfoil)
        Save_Top_Pressure_Recovery_Slope = Top_Pressure_Recovery_Slope(Airfoil)

        Save_End_Slope_Bottom = End_Slope_Bottom(Airfoil)
        Save_Bottom_Pressure_Recovery = Bottom_Pressure_Recovery(Airfoil)

        Save_Bottom_Pressure_Recovery_Slope = Bottom_Pressure_Recovery_Slope(Airfoil)

        Save_Alpha_Zero = Alpha_Zero(Airfoil)

        For I = 1 To 12
            Save_Slope(I) = Slope(I, Airfoil)
            Save_Theta_Slope(I) = Theta_Slope(I, Airfoil)
        Next I
        Exit Sub

Save_Parameters_Error: MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Save_Parameters subroutine." & vbCrLf & "Please report all errors to support@designsoftware.example")
	End Sub
	
	''' <summary>
	''' Offers two ways out after invalid results. Retry restores the last snapshot. Cancel loads a
	''' built-in symmetric design and makes it the new snapshot.
	''' </summary>
	Public Sub CreateErrorRestore()
		
        If MsgBox("The results are invalid." & vbCrLf & "Attempt to restore to parameters to the last good airfoil?", MsgBoxStyle.RetryCancel + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Retry Then
            Restore_Parameters()
        Else

            'create a nice symmetric airfoil
            ErrorFlag = False

            ' These values meet the symmetry rules used in mnuFileOpen_Click. The slopes are
            ' opposite pairs and each top/bottom Theta_Slope pair sums to 92, for example 16+76
            ' and 43+49.
            Header(Airfoil) = "Default Symmetric"
            Airfoil_Name.Text = Header(Airfoil)
            Symmetric_Create_Option = True
            ContinuousSlope_Option = True
            TrailingEdgeAdjust_Option = True

            ContinuousDisplay_Option = True

            End_V(Airfoil) = 0.7612
            End_Slope_Top(Airfoil) = 0.443
            Top_Pressure_Recovery(Airfoil) = 1.22581822820098
            Top_Pressure_Recovery_Slope(Airfoil) = 1.5
            End_Slope_Bottom(Airfoil) = -0.443
            Bottom_Pressure_Recovery(Airfoil) = 1.22581822820098
            Bottom_Pressure_Recovery_Slope(Airfoil) = -1.5
            Alpha_Zero(Airfoil) = 0.0000001
            Slope(1, Airfoil) = 0.0318309889444078
            Theta_Slope(1, Airfoil) = 16
            Slope(2, Airfoil) = 0.0318309889444078
            Theta_Slope(2, Airfoil) = 26
            Slope(3, Airfoil) = 0.0318309889444078
            Theta_Slope(3, Airfoil) = 31
            Slope(4, Airfoil) = 0.0477464834166116
            Theta_Slope(4, Airfoil) = 38
            Slope(5, Airfoil) = 0.0636619778888155
            Theta_Slope(5, Airfoil) = 41
            Slope(6, Airfoil) = 0.0954929668332233
            Theta_Slope(6, Airfoil) = 43
            Slope(7, Airfoil) = -0.0954929668332233
            Theta_Slope(7, Airfoil) = 49
            Slope(8, Airfoil) = -0.0636619778888155
            Theta_Slope(8, Airfoil) = 51
            Slope(9, Airfoil) = -0.0477464834166116
            Theta_Slope(9, Airfoil) = 54
            Slope(10, Airfoil) = -0.0318309889444078
            Theta_Slope(10, Airfoil) = 61
            Slope(11, Airfoil) = -0.0318309889444078
            Theta_Slope(11, Airfoil) = 66
            Slope(12, Airfoil) = -0.0318309889444078
            Theta_Slope(12, Airfoil) = 76

            Update_Bars()
            Create_Airfoil()
            Velocity_Draw()
            ' The snapshot is taken after regeneration, so the next restore returns to this
            ' symmetric design.
            Save_Parameters()

        End If
		
	End Sub
	
	''' <summary>
	''' Writes the snapshot back into the current airfoil's arrays, refreshes the bars, clears the
	''' creation error flag and regenerates and redraws the airfoil.
	''' </summary>
	Sub Restore_Parameters()
		Dim I As Integer
		
        On Error GoTo Restore_Parameters_Error
        End_V(Airfoil) = Save_End_V
        End_Slope_Top(Airfoil) = Save_End_Slope_Top
        Top_Pressure_Recovery(Airfoil) = Save_Top_Pressure_Recovery
        Top_Pressure_Recovery_Slope(Airfoil) = Save_Top_Pressure_Recovery_Slope
        End_Slope_Bottom(Airfoil) = Save_End_Slope_Bottom
        Bottom_Pressure_Recovery(Airfoil) = Save_Bottom_Pressure_Recovery
        Bottom_Pressure_Recovery_Slope(Airfoil) = Save_Bottom_Pressure_Recovery_Slope
        Alpha_Zero(Airfoil) = Save_Alpha_Zero

        For I = 1 To 12
            Slope(I, Airfoil) = Save_Slope(I)
            Theta_Slope(I, Airfoil) = Save_Theta_Slope(I)
        Next I

        Update_Bars()

        ' Cleared before Create_Airfoil so an error left from the failed attempt does not carry
        ' over.
        frmCreateErrorFlag = False
        Create_Airfoil()
        Velocity_Draw()
        Exit Sub
Restore_Parameters_Error: MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Restore_Parameters subroutine." & vbCrLf & "Please report all errors to support@designsoftware.example")
	End Sub
	
	''' <summary>
	''' Makes the airfoil symmetric by mirroring the selected surface onto the other one, then
	''' redraws only the velocity plot; the airfoil itself is not regenerated here.
	''' </summary>
	Public Sub Symmetric_Option_Selected()
		Dim I, J As Integer
		'--- The following is used for symmetric airfoils
		'set root of dPhi vs theta to zero
		On Error GoTo Error_1
        ' A tiny non-zero value, still below the 1e-6 limit that mnuFileOpen_Click uses to detect
        ' symmetry.
        Alpha_Zero(Airfoil) = 0.0000001

        If mnuUpper.Checked = True Then
			'transfer top slopes parameters to bottom
			J = 12
			For I = 1 To 6
				Slope(J, Airfoil) = - Slope(I, Airfoil)
				Theta_Slope(J, Airfoil) = Foil_Data_Count(Airfoil) - Theta_Slope(I, Airfoil) + 1
				J = J - 1
			Next I
			Bottom_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil)
			Bottom_Pressure_Recovery_Slope(Airfoil) = - Top_Pressure_Recovery_Slope(Airfoil)
			End_Slope_Bottom(Airfoil) = - End_Slope_Top(Airfoil)
        Else


            'transfer bottom slopes parameters to top
            J = 6
            For I = 7 To 12
                Slope(J, Airfoil) = -Slope(I, Airfoil)
                Theta_Slope(J, Airfoil) = Foil_Data_Count(Airfoil) - Theta_Slope(I, Airfoil) + 1
                J = J - 1
            Next I
            Top_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil)
            Top_Pressure_Recovery_Slope(Airfoil) = - Bottom_Pressure_Recovery_Slope(Airfoil)
            End_Slope_Top(Airfoil) = - End_Slope_Bottom(Airfoil)
        End If
		
		
		Velocity_Draw()
		Exit Sub
Error_1: SaveAllCreationParametersOnError("Symmetric_Option_Selected")
	End Sub
	
	Public Function P_Function(ByRef I As Integer) As Double
		
		Dim Denom, Dvdt As Double
		
		On Error GoTo Error_1
        frmCreateErrorFlag = False
        ' A negative V skips both formulas and drops into Error_1, so the flag is set and the
        ' function returns 0.
        If Not V(I) < 0 Then

            Denom = Math.Abs(Math.Cos(Circle_Theta(I) / 2.0# - Alpha_Zero(Airfoil)))
            ' When the cosine term vanishes or V is zero, the plain log formula would divide by
            ' zero or take the log of zero, so the derivative form is used instead.
            If Denom < 0.00000001 Or V(I) = 0 Then 'P = In[dV/dTheta / (sin(a0-theta/2) ]
                ' One-sided five-point difference over V(I) back to V(I-4), so it needs four
                ' earlier points. Its sign does not matter because only the absolute value is
                ' used.
                Dvdt = (-25 * V(I) + 48 * V(I - 1) - 36 * V(I - 2) + 16 * V(I - 3) - 3 * V(I - 4)) / (12 * dTheta)
                Denom = Math.Abs(Math.Sin(Alpha_Zero(Airfoil) - Circle_Theta(I) / 2.0#))
                P_Function = -(Math.Log(Math.Abs(Dvdt) / Denom))
                Exit Function
            End If

            'P = In[V / (2cos(a0-theta/2) ]
            P_Function = - (Math.Log(V(I) / (2.0# * Denom)))
            Exit Function

        End If
		
' Any runtime error in the formulas also lands here and sets the flag.
Error_1: 
		frmCreateErrorFlag = True
	End Function
	
	''' <summary>
	''' Trapezoid-rule integral of P(1) to P(N) with spacing Dtheta, where N is Foil_Data_Count.
	''' Element 0 is ignored. For example, with N=3, P=1,2,3 and Dtheta=0.1, the result is
	''' (1+3)*0.05 + 2*0.1 = 0.4.
	''' </summary>
	Public Function Equation_13(ParamArray P() As Double) As Double
		
		On Error GoTo Equation_13_Error
		
		Dim I As Integer
		
		Equation_13 = (P(1) + P((Foil_Data_Count(Airfoil)))) * Dtheta / 2.0#
		For I = 2 To ((Foil_Data_Count(Airfoil)) - 1)
			Equation_13 = Equation_13 + P(I) * Dtheta
        Next I
        Exit Function

Equation_13_Error: SaveAllCreationParametersOnError("Equation_13")
	End Function
	
	Public Function Equation_14(ParamArray P() As Double) As Double
		
		On Error GoTo Equation_14_Error
		
		Dim I As Integer
		
        ' Same trapezoid rule, applied to P(I)*cos(Circle_Theta(I)).
        Equation_14 = (P(1) * Math.Cos(Circle_Theta(1)) + P((Foil_Data_Count(Airfoil))) * Math.Cos(Circle_Theta(Foil_Data_Count(Airfoil)))) * Dtheta / 2.0#
        For I = 2 To ((Foil_Data_Count(Airfoil)) - 1)
            Equation_14 = Equation_14 + P(I) * Math.Cos(Circle_Theta(I)) * Dtheta
        Next I
        ' The function returns Pi minus the integral, not the integral itself.
        Equation_14 = Pi - Equation_14
        Exit Function

Equation_14_Error: SaveAllCreationParametersOnError("Equation_14")
	End Function
	
	Public Function Equation_15(ParamArray P() As Double) As Double
		
		Dim I As Integer
		
		On Error GoTo Equation_15_Error
		' Same trapezoid rule, applied to P(I)*sin(Circle_Theta(I)), returned without any offset.
		Equation_15 = (P(1) * Math.Sin(Circle_Theta(1)) + P((Foil_Data_Count(Airfoil))) * Math.Sin(Circle_Theta(Foil_Data_Count(Airfoil)))) * Dtheta / 2.0#
		For I = 2 To ((Foil_Data_Count(Airfoil)) - 1)
			Equation_15 = Equation_15 + P(I) * Math.Sin(Circle_Theta(I)) * Dtheta
        Next I
        Exit Function

Equation_15_Error: SaveAllCreationParametersOnError("Equation_15")
	End Function
	
	''' <summary>
	''' Drives the Equation_13 integral toward zero by adjusting the pressure recovery of the
	''' surface selected by mnuUpper, stopping when the residual's absolute value is at most 1e-12
	''' or after 19 secant steps.
	''' </summary>
	Sub Converge_Equation13()
		Dim Y1, DY1, DY2, dPressureRecovery As Double
		Dim Error_Count, I As Integer
        Dim OldPressureRecovery, NewPressureRecovery As Double

		Error_Count = 1
		On Error GoTo Converge_Error
		Velocity_Profile()

		For I = 1 To (Foil_Data_Count(Airfoil))
			P(I) = P_Function(I)
            If frmCreateErrorFlag Then GoTo Converge_Error
        Next I

        Y1 = Equation_13(P)
        If mnuUpper.Checked = True Then
            OldPressureRecovery = Top_Pressure_Recovery(Airfoil)
            ' The first guess simply adds the residual to the recovery, which gives the secant
            ' loop two points to work from.
            Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + Y1
            NewPressureRecovery = Top_Pressure_Recovery(Airfoil)
        Else
            OldPressureRecovery = Bottom_Pressure_Recovery(Airfoil)
            Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) + Y1
            NewPressureRecovery = Bottom_Pressure_Recovery(Airfoil)
        End If

		' For example, if the residual were R-1 with R starting at 0, the first guess moves R to
		' -1. The secant step then gives 0-((-1-0)/(-2+1))*(-1) = 1, and the next residual is 0,
		' so the loop stops.
		Do While (Math.Abs(Y1) > 0.000000000001 And Error_Count < 20)
			Error_Count = Error_Count + 1
			Velocity_Profile()
			For I = 1 To (Foil_Data_Count(Airfoil))
				P(I) = P_Function(I)
                If frmCreateErrorFlag Then GoTo Converge_Error
            Next I

            DY1 = Equation_13(P)
			DY2 = DY1 - Y1

			' Skips the update when two residuals are practically equal, since the secant slope
			' would divide by almost zero.
			If Math.Abs(DY2) > 0.00000000000000000001 Then
                dPressureRecovery = (NewPressureRecovery - OldPressureRecovery) / (DY2)
                If mnuUpper.Checked = True Then
                    Top_Pressure_Recovery(Airfoil) = OldPressureRecovery - dPressureRecovery * Y1
                Else
                    Bottom_Pressure_Recovery(Airfoil) = OldPressureRecovery - dPressureRecovery * Y1
                End If
            End If
			
			' Shifts the window so the newest recovery and its residual become the old point for
			' the next secant step.
			OldPressureRecovery = NewPressureRecovery
			Y1 = DY1
			If mnuUpper.Checked = True Then
                NewPressureRecovery = Top_Pressure_Recovery(Airfoil)
            Else
                NewPressureRecovery = Bottom_Pressure_Recovery(Airfoil)
            End If
		Loop 
		Exit Sub
' Any error, including a failed P_Function, ends in the restore-or-default prompt.
Converge_Error: 
        'restore prosperities
        CreateErrorRestore()
	End Sub
End Class
