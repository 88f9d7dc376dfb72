' Handles the mean-line and third design-lift inputs of the NACA generation form, and the two
' buttons that close it. Each value comes from either a scroll bar or an InputBox prompt. Both
' paths store it in the shared NACA_MeanLine or NACA_Design_Cl array, show it in the paired label
' and bar, then call Calculate. UpdateCalcs closes with Recalculation_Flag True, while Cancel sets
' it False and first restores the current airfoil from its _Save copies.
Option Strict Off
Option Explicit On

Partial Friend Class frmNACAGenerate6
	Inherits System.Windows.Forms.Form
    Private Sub Design_Lift3_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Design_Lift3.Click
		
        ' A cancelled or non-numeric InputBox reply fails the Double conversion and jumps to the
        ' label, so nothing is changed.
        On Error GoTo Design_Lift3_Click_Error
		
        Dim Temp As Double = InputBox("Design Lift Coefficient")
		' Out-of-range entries are dropped silently. The bar holds thousandths, so 0.35 sets it to
		' 350.
		If Temp < - 1 Or Temp > 1 Then Exit Sub
		NACA_Design_Cl(3) = Temp
		Design_Lift3.Text = FormatNumber(Temp, 3)
        Design_Lift3_Bar.Value = CInt(Temp * 1000)
        Calculate()
		
        Exit Sub

Design_Lift3_Click_Error: 

    End Sub
    Private Sub MeanLine1_Bar_Change(eventSender As System.Object, eventArgs As ScrollEventArgs) Handles MeanLine1_Bar.Scroll
        On Error GoTo MeanLine1_Bar_Change_Error

		' The bar holds hundredths, so NewValue 40 stores 0.40.
		NACA_MeanLine(1) = eventArgs.NewValue / 100
		MeanLine1.Text = FormatNumber(NACA_MeanLine(1),2)
		
		Calculate()

        Exit Sub

MeanLine1_Bar_Change_Error: 

    End Sub
    Private Sub MeanLine1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles MeanLine1.Click
		
        On Error GoTo MeanLine1_Click_Error
		
        Dim Temp As Double = InputBox("Mean Line Designation")
		' Values outside 0 to 1 leave the array, label and bar untouched.
		If Temp < 0 Or Temp > 1 Then Exit Sub
		NACA_MeanLine(1) = Temp
		MeanLine1.Text = FormatNumber(Temp, 2)
        ' Assigning Value in code raises no Scroll event, so the bar handler does not run a second
        ' Calculate.
        MeanLine1_Bar.Value = CInt(Temp * 100)
        Calculate()
		
        Exit Sub

MeanLine1_Click_Error: 

    End Sub
    Private Sub MeanLine2_Bar_Change(eventSender As System.Object, eventArgs As ScrollEventArgs) Handles MeanLine2_Bar.Scroll
        On Error GoTo MeanLine2_Bar_Change_Error
		
        NACA_MeanLine(2) = eventArgs.NewValue / 100
        MeanLine2.Text = FormatNumber(NACA_MeanLine(2), 2)
		
        Calculate()

        Exit Sub

MeanLine2_Bar_Change_Error: 

    End Sub
    Private Sub MeanLine2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles MeanLine2.Click
		
        On Error GoTo MeanLine2_Click_Error
		
        Dim Temp As Double = InputBox("Mean Line Designation")
		If Temp < 0 Or Temp > 1 Then Exit Sub
		NACA_MeanLine(2) = Temp
        MeanLine2.Text = FormatNumber(Temp, 2)
        MeanLine2_Bar.Value = CInt(Temp * 100)
        Calculate()
		
        Exit Sub

MeanLine2_Click_Error: 

    End Sub
    Private Sub MeanLine3_Bar_Change(eventSender As System.Object, eventArgs As ScrollEventArgs) Handles MeanLine3_Bar.Scroll
        On Error GoTo MeanLine3_Bar_Change_Error
		
        NACA_MeanLine(3) = eventArgs.NewValue / 100
        MeanLine3.Text = FormatNumber(NACA_MeanLine(3), 2)
		
        Calculate()

        Exit Sub

MeanLine3_Bar_Change_Error: 

    End Sub
    Private Sub MeanLine3_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles MeanLine3.Click
		
        On Error GoTo MeanLine3_Click_Error
		
        Dim Temp As Double = InputBox("Mean Line Designation")
		If Temp < 0 Or Temp > 1 Then Exit Sub
		NACA_MeanLine(3) = Temp
        MeanLine3.Text = FormatNumber(Temp, 2)
        MeanLine3_Bar.Value = CInt(Temp * 100)
        Calculate()
		
        Exit Sub

MeanLine3_Click_Error: 

    End Sub
    Private Sub UpdateCalcs_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles UpdateCalcs.Click
	
		' The flag is set before closing so the edits made on this form are marked to be kept.
		Recalculation_Flag = True
		BlankDisplay()
        Me.Close()
		
	End Sub
    Private Sub Cancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Cancel.Click
		
		Recalculation_Flag = False
		BlankDisplay()
		' The count is restored before the loop, so points 1 to Foil_Data_Count_Save are copied
		' back from the saved arrays.
		Header(Airfoil) = Header_Save : Data_File(Airfoil) = Data_File_Save
		Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
		For J As Integer = 1 To Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(J, Airfoil) = Air_Foil_Data_X_Save(J)
			Air_Foil_Data_Y(J, Airfoil) = Air_Foil_Data_Y_Save(J)
		Next 
        Me.Close()
		
	End Sub
End Class
