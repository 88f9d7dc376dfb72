' Lets the user edit the surface roughness and the upper and lower laminar-turbulent transition
' positions. Load copies the shared values into integer scroll bars and their labels. Scrolling a
' bar, or clicking a label and typing a number, changes only the label text. The labels hold the
' pending values: UpdateCalcs parses them back into the shared variables and sets
' Recalculation_Flag, while Cancel clears the flag and leaves the values untouched.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSurfaceConditions
	Inherits System.Windows.Forms.Form
	
	
	Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ShellExecute(0, vbNullString, "HelpSurface.htm", vbNullString, Current_Directory & "Help\", 1)
    End Sub
	
	Private Sub frmSurfaceConditions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrHandler
		
		Me.Top = (Form1.Top + 20)
		Me.Left = (Form1.Left + 20)
		
		' Roughness is scaled by 100 so the integer bar keeps two decimals, e.g. 0.35 becomes 35.
		' If a bar rejects a value, the handler exits silently and the remaining controls stay
		' unset.
		Roughness_Bar.Value = CInt(Roughness * 100)
		Roughness_Label.Text = CStr(FormatNumber(Roughness, 2))

        ' Transitions are scaled by 1000 for three decimals, e.g. 0.25 becomes 250.
        Lower_Transition_Bar.Value = CInt(1000 * Lower_LaminarTurbulent_Transition)
        Lower_Surface_Transition.Text = CStr(FormatNumber(Lower_LaminarTurbulent_Transition, 3))
        Upper_Transition_Bar.Value = CInt(1000 * Upper_LaminarTurbulent_Transition)
        Upper_Surface_Transition.Text = CStr(FormatNumber(Upper_LaminarTurbulent_Transition, 3))
		
		Exit Sub
ErrHandler: 
		
	End Sub
	
	Private Sub Roughness_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Roughness_Bar.Scroll
		On Error GoTo ErrHandler
		' Reverses the load scaling, so NewValue 35 shows "0.35".
		Roughness_Label.Text = CStr(FormatNumber(eventArgs.NewValue / 100, 2))

		Exit Sub
ErrHandler: 

	End Sub
	
	Private Sub Roughness_Label_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Roughness_Label.Click
		On Error GoTo ErrHandler
		Dim Procentual As Double
		' Non-numeric or empty input makes CDbl fail, and the handler then exits with nothing
		' changed.
		Procentual = CDbl(InputBox("Surface Roughness"))

		' The range 0 to 6 maps to bar values 0 to 600.
		If Procentual >= 0 And Procentual <= 6 Then
			Roughness_Bar.Value = CInt(Procentual * 100)
			Roughness_Label.Text = CStr(FormatNumber(Procentual, 2))
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 and 6.")
		End If
		Exit Sub
ErrHandler: 
	End Sub
	
	Private Sub Upper_Transition_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Upper_Transition_Bar.Scroll
		On Error GoTo ErrHandler
		' NewValue 250 shows "0.250".
		Upper_Surface_Transition.Text = CStr(FormatNumber(eventArgs.NewValue / 1000, 3))
		Exit Sub
ErrHandler:

	End Sub
	
	Private Sub Upper_Surface_Transition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Upper_Surface_Transition.Click
		On Error GoTo ErrHandler
		Dim Procentual As Double

		Procentual = CDbl(InputBox("Upper Transition Xc"))

		' The range 0 to 1 maps to bar values 0 to 1000.
		If Procentual >= 0 And Procentual <= 1 Then
			Upper_Transition_Bar.Value = CInt(Procentual * 1000)
			Upper_Surface_Transition.Text = CStr(FormatNumber(Procentual, 3))
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 and 1.")
		End If
		Exit Sub
ErrHandler: 
	End Sub
	
	Private Sub Lower_Transition_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Lower_Transition_Bar.Scroll
		On Error GoTo ErrHandler
		Lower_Surface_Transition.Text = CStr(FormatNumber(eventArgs.NewValue / 1000, 3))
		Exit Sub
ErrHandler: 
	End Sub
	
	Private Sub Lower_Surface_Transition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lower_Surface_Transition.Click
		On Error GoTo ErrHandler
		Dim Procentual As Double

		Procentual = CDbl(InputBox("Lower Transition Xc"))

		If Procentual >= 0 And Procentual <= 1 Then
			Lower_Transition_Bar.Value = CInt(Procentual * 1000)
			Lower_Surface_Transition.Text = CStr(FormatNumber(Procentual, 3))
		Else
			MsgBox("The allowable range is between" & vbCrLf & "0 and 1.")
		End If
		Exit Sub
ErrHandler: 
	End Sub
	
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		' This method has no error handler, so label text that will not parse raises an error
		' here.
		Recalculation_Flag = True
		
		' Values come from the label text, not the bars, so typed and scrolled edits are committed
		' the same way.
		Upper_LaminarTurbulent_Transition=CDbl(Upper_Surface_Transition.Text)
		Lower_LaminarTurbulent_Transition=CDbl(Lower_Surface_Transition.Text)
		Roughness=CDbl(Roughness_Label.Text)
		
		Me.Close
	End Sub
	
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		Recalculation_Flag = False
		Me.Close
	End Sub
End Class
