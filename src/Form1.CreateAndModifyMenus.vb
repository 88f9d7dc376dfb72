Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Threading.Thread
Imports System.IO
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	'This subroutine allows for input of airfoil data by the mouse
	Public Sub mnuFileOpenXYZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpenXYZ.Click
		' this is the best way to display a background picture
		If Foil_Data_Count(Airfoil) = 0 Then
			' Runs only when no airfoil is loaded, so any clipboard image becomes the backdrop for
			' mouse input.
			Big_Picture.Image = My.Computer.Clipboard.GetImage
			Me.Refresh()
		End If
		' The menu item stays checked only while frmInput is open.
		mnuFileOpenXYZ.Checked = True
		frmInput.ShowDialog()
		Me.Refresh()
		mnuFileOpenXYZ.Checked = False
		' This flag is raised if something causes an error in the frmInput routine.
		If ErrorFlag Then
			' ErrorFlag is tested before the count, so a failed dialog always leaves the airfoil
			' empty. The flag is cleared so the next dialog starts fresh.
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
		ElseIf Foil_Data_Count(Airfoil) = 0 Then
			' This means the data passed into frmInput is not correct. Almost empty.
			Exit Sub
		ElseIf Recalculation_Flag = False Then
			' Displays the coordinates and layout grid
			Display()
		Else
			' Old flap and modification settings are cleared before recalculating, so they are not
			' applied to the new shape.
			Reset_Flap_Parameters()
			Reset_Modification_Parameters()
			Airfoil_Calculation_Option()
		End If
	End Sub

	' These subroutines display the Help files in the Help directory
	Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		Dim Result As Integer
		Dim Op As String
		Dim Params As String

		On Error GoTo mnuHelp_Click_Error

		' this is the best way to eliminate a background picture
		If Foil_Data_Count(Airfoil) <> 0 Then Big_Picture.Image = My.Computer.Clipboard.GetImage

		If Foil_Data_Count(Airfoil) = 0 Then
			' "Help\" is appended directly, so Current_Directory has to end with a path separator.
			' The final 1 shows the window normally.
			Result = ShellExecute(0, Op, "Help.htm", Params, Current_Directory & "Help\", 1)
		ElseIf mnuSmoothSelected Then
			Result = ShellExecute(Nothing, Nothing, "HelpSmoothList.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphVelocity.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpSurfaceVelocityList.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphPressure.Checked Or mnuGraphPressure2.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpPressureCoefficientList.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphBoundary.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpBLThicknessList.htm", Nothing, Current_Directory & "Help\", 1)
		Else
			Result = ShellExecute(Nothing, Nothing, "HelpVortexList.htm", Nothing, Current_Directory & "Help\", 1)
		End If
		' This stops the code from falling into the error handler after a successful launch.
		Exit Sub

mnuHelp_Click_Error:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuHelp_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")

	End Sub

	Public Sub mnuDisplayHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDisplayHelp.Click
		Dim Result As Integer

		On Error GoTo mnuDisplayHelp_Error

		' this is the best way to eliminate a background picture
		If Foil_Data_Count(Airfoil) <> 0 Then Big_Picture.Image = My.Computer.Clipboard.GetImage

		If mnuSmoothSelected Then
			Result = ShellExecute(Nothing, Nothing, "HelpSmooth.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphVelocity.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpSurfaceVelocity.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphPressure.Checked Or mnuGraphPressure2.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpPressureCoefficient.htm", Nothing, Current_Directory & "Help\", 1)
		ElseIf mnuGraphBoundary.Checked Then
			Result = ShellExecute(Nothing, Nothing, "HelpBLThickness.htm", Nothing, Current_Directory & "Help\", 1)
		Else
			Result = ShellExecute(Nothing, Nothing, "HelpVortex.htm", Nothing, Current_Directory & "Help\", 1)
		End If
		' This stops the code from falling into the error handler after a successful launch.
		Exit Sub

mnuDisplayHelp_Error:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuDisplayHelp_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
	End Sub

	Public Sub mnuMeanLineModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMeanLineModify.Click
		On Error GoTo mnuMeanLineModify_Click_Error

		' No airfoil data is available
		If Foil_Data_Count(Airfoil) = 0 Then
			MsgBox("No airfoil data is available to modify.")
			Exit Sub
		End If
		' this is the best way to eliminate a background picture
		Big_Picture.Image = My.Computer.Clipboard.GetImage
		Me.Refresh()
		frmMeanLineMod.ShowDialog()
		Me.Refresh()

		' Something bad happened in the input sub
		If ErrorFlag Then
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
		ElseIf Foil_Data_Count(Airfoil) = 0 Then
			' This means the data passed into frmMeanLineMod is not correct. Almost empty.
			Exit Sub
		ElseIf Recalculation_Flag = False Then
			' Loads the Display
			Display()
		Else
			' Only the flap settings are reset here. Modification parameters stay as
			' frmMeanLineMod left them.
			Reset_Flap_Parameters()
			Airfoil_Calculation_Option()
			' Name is changed to .dat so it can be saved without prompting
			Data_File(Airfoil) = Header(Airfoil) & ".dat"
		End If
		' This keeps a normal exit out of the error message below.
		Exit Sub

mnuMeanLineModify_Click_Error:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuMeanLineModify_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")

	End Sub

	Public Sub mnuFlap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFlap.Click
		On Error GoTo mnuFlap_Click_Error

		If Foil_Data_Count(Airfoil) = 0 Then ' No airfoil data is available
			MsgBox("No airfoil data is available to modify.")
			Exit Sub
		ElseIf Foil_Data_Count(Airfoil) > 150 And Flap_Creation_Flag(Airfoil) = False Then
			MsgBox("It will not be possible to create a control surface." & vbCrLf & "There are too many data points to allow the operation." & vbCrLf & "The maximum number of coordinate points allowed is 150.")
			Exit Sub
		End If

		Dim Foil_Data As Integer = Foil_Data_Count(Airfoil)

		' this is the best way to eliminate a background picture
		Big_Picture.Image = My.Computer.Clipboard.GetImage
		Me.Refresh()
		frmFlap.ShowDialog()
		Me.Refresh()
		If ErrorFlag Then
			' Problem with reading the Input files. "frmFlap" handles the messages to the users.
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
		ElseIf Recalculation_Flag Then
			'Resets the values used to display the hinge points
			Hinge_X(Airfoil) = Hinge_X(Airfoil) / Chord(Airfoil) + 0.5
			BreakPoint_X(Airfoil) = BreakPoint_X(Airfoil) / Chord(Airfoil) + 0.5
			Hinge_Y(Airfoil) = Hinge_Y(Airfoil) / Chord(Airfoil)
			'Resets the toolbar status
			Reset_Modification_Parameters()
			' Recalculates all the values with the modified airfoil data
			Airfoil_Calculation_Option()
		Else

			Display()
		End If
		' This keeps a normal exit out of the error message below.
		Exit Sub

mnuFlap_Click_Error:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuFlap_Click subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
	End Sub

	'This subroutine generates a NACA 6-digit file with finite thickness
	Public Sub mnuNACAGenerate6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNACAGenerate6.Click

		Me.Refresh()
		' There are some buttons used on this form linked with the Buttons too.
		frmNACAGenerate6.ShowDialog()
		Me.Refresh()
		' System error to be reported to technical staff.
		If ErrorFlag Then
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
			' Nothing came back from frmNACAGenerate6
		ElseIf Foil_Data_Count(Airfoil) = 0 Then
			Exit Sub
			' Nothing modified so the output remains the same.
		ElseIf Recalculation_Flag = False Then
			Display()
		Else
			Reset_Flap_Parameters()
			Reset_Modification_Parameters()
			Airfoil_Calculation_Option()
		End If

	End Sub

	Private Sub Airfoil_Calculation_Option()
		On Error GoTo Airfoil_Calculation_Option_Error

		' Re-draw the graph screen before any of the information is calculated to redisplay or recalulate.
		Big_Picture.Refresh()

		' This is only launched when the mnuReynoldsNumber menu option is clicked or the toolbar button is pressed.
		' The input data is modified and the Chord, Span, and Free stream settings are changed.
		If mnuReynoldsNumber.Checked Then
			' Reynolds mode only recalculates. Menu labels, the alpha bar range and the display
			' are left unchanged before the bar value is set.
			Calculate()
		Else

			' Airfoil indices 0 to 2 map to menu items 1 to 3. Any other index leaves the labels
			' as they are.
			If Airfoil = 0 Then
				mnuAirfoil_1.Text = "Airfoil 1 - " & Header(Airfoil)
			ElseIf Airfoil = 1 Then
				mnuAirfoil_2.Text = "Airfoil 2 - " & Header(Airfoil)
			ElseIf Airfoil = 2 Then
				mnuAirfoil_3.Text = "Airfoil 3 - " & Header(Airfoil)
			End If

			If mnuConstantLift.Checked = True Then

				' Free stream conditions should all be identical in constant lift mode.
				' Force values for Airfoil 1
				Free_Stream(0, Airfoil) = Free_Stream(0, 0)
				' In constant lift mode, entries 0 and Num_Alpha are copied from airfoil index 0,
				' along with its Chord, so all three foils are compared at the same free stream.
				Free_Stream(Num_Alpha, Airfoil) = Free_Stream(Num_Alpha, 0)
				Chord(Airfoil) = Chord(0)
				' The calculations were modified to offer only three airfoils at a time for comparison.
				Calculate_Constant_Lift(Airfoil)

			Else

				' Set before frmWing opens and before Calculate_Wing_Lift runs.
				Num_Airfoil = 3
				frmWing.ShowDialog()
				Me.Refresh()
				' Assign wing parameters to code and calculate the lift
				Calculate_Wing_Lift()

				' System error to be sent to technical staff.
				If ErrorFlag Then
					' Exit Sub here skips the rescale, the Display and the reset of
					' Recalculation_Flag, so the flag keeps its current value.
					Foil_Data_Count(Airfoil) = 0
					ErrorFlag = False
					Exit Sub
				End If
			End If
			Rescale_Alpha_Adjust_Bar()
			Display()
		End If

		' Set the alpha-adjust bar to the current value.
		Alpha_Adjust_Bar.Value = Str(100 * Alpha(Num_Alpha, Airfoil) / Degree - A_O_A * 100 / Degree)
		' Reset the recalculation flag
		Recalculation_Flag = False

		' This keeps the error message from showing after a normal calculation.
		Exit Sub

Airfoil_Calculation_Option_Error:
		MsgBox("Error number " & Str(Err.Number) & " has occured in the Airfoil_Calculation_Option subroutine." & vbCrLf & "Please report all errors to support@wingtools.example")
	End Sub

	Public Sub mnuNACAGenerate4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNACAGenerate4.Click
		Me.Refresh()
		frmNACAGenerate4.ShowDialog()
		Me.Refresh()
		If ErrorFlag Then
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
		ElseIf Foil_Data_Count(Airfoil) = 0 Then
			Exit Sub
		ElseIf Recalculation_Flag = False Then
			Display()
		Else
			Reset_Flap_Parameters()
			Reset_Modification_Parameters()
			Airfoil_Calculation_Option()
		End If
	End Sub

	Public Sub mnuOshkoshGenerate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOshkoshGenerate.Click

		Me.Refresh()
		frmOshkosh.ShowDialog()
		Me.Refresh()
		' System error to be reported to technical staff.
		If ErrorFlag Then
			Foil_Data_Count(Airfoil) = 0
			ErrorFlag = False
			' Nothing came back from frmOshkosh routine. Should never happen.
		ElseIf Foil_Data_Count(Airfoil) = 0 Then
			Exit Sub
			' Nothing modified so the output remains the same.
		ElseIf Recalculation_Flag = False Then
			Display()
		Else
			Reset_Flap_Parameters()
			Reset_Modification_Parameters()
			Airfoil_Calculation_Option()
		End If
	End Sub
End Class
