''' <summary>
''' Renames the currently selected airfoil by writing each non-empty edit straight into
''' Header(Airfoil), while keeping the starting name so Cancel can restore it. UpdateCalcs sets
''' Recalculation_Flag, derives the data file name from the new header and relabels the matching
''' Form1 menu item. Cancel clears the flag instead.
''' </summary>
Friend Class frmRename
	Inherits System.Windows.Forms.Form
	
	Dim Original_Name_Save As String
	
	Private Sub frmRename_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrorHandler
		
		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20
		Original_Name.Text = Header(Airfoil)
		Original_Name_Save = Original_Name.Text
		
		New_Name.Text = ""
		
		Exit Sub
		
ErrorHandler: 
	End Sub
	
	Private Sub New_Name_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles New_Name.TextChanged
		' An empty box leaves the last typed name in place, so clearing the text never blanks the
		' header.
		If (New_Name.Text <> "") Then
			Header(Airfoil) = New_Name.Text
		End If
	End Sub
	
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
		On Error GoTo ErrorHandler
		
		Recalculation_Flag = True
		' For example, a header of Wing gives the data file Wing.dat.
		Data_File(Airfoil) = Header(Airfoil) & ".dat"
		If Airfoil = 0 Then
			Form1.mnuAirfoil_1.Text = "Airfoil 1 - " & Header(0)
		ElseIf Airfoil = 1 Then 
			Form1.mnuAirfoil_2.Text = "Airfoil 2 - " & Header(1)
		Else 
			Form1.mnuAirfoil_3.Text = "Airfoil 3 - " & Header(2)
		End If
		Me.Close()
		
		Exit Sub
		
ErrorHandler: 
	End Sub
	
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		Recalculation_Flag = False
		Header(Airfoil) = Original_Name_Save
		Me.Close()
	End Sub
End Class
