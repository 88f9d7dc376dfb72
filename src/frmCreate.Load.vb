' Opens the airfoil-creation window, backs up the current airfoil's header and point coordinates,
' then replaces the points with a blank 91-point grid and draws the starting design. Cancel
' restores the airfoil only from the backup arrays filled at load, so the load must finish its
' copy before the grid overwrites Air_Foil_Data_X and Air_Foil_Data_Y. UpdateCalcs either reloads
' a fixed symmetric parameter set when ErrorFlag is set, or asks about unsaved changes and then
' blanks the display and closes. A separate routine writes every creation parameter to a text file
' for error reports.
Option Strict Off
Option Explicit On

imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Menu items of the form; File Save and File Open have their Enabled state changed during load
	''' according to the registration and expiry flags.
	''' </summary>
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSampleAirfoils As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAirfoilDefault1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAirfoilDefault2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuUpper As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuLower As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSeparator1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuTrailingEdgeAdjust As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuLeadingEdgeAdjust As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSeparator2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuContinuousDisplay As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSymmetric As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSeparator3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuContinuousSlope As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
#End Region 
	
	Private Sub frmCreate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Integer


        On Error GoTo ErrorHandler

        ' Cleared first so the flag only reports a failure of this load; ErrorHandler sets it back
        ' to True.
        frmCreateErrorFlag = False

        Me.Top = Form1.Top + 20

        ' The position is measured from Form1.Left. With Form1 at Left 0 and 800 wide and this form
        ' 300 wide, Left is 460.
        Me.Left = Form1.Left + Form1.Width - Me.Width - 40

        ' Backup of the airfoil as it was before this form opened; Cancel_Click copies these
        ' values back.
        Header_Save = Header(Airfoil)

        Foil_Data_Count_Save = Foil_Data_Count(Airfoil)
        ' Copies points 1 to Foil_Data_Count before the count is forced to 91 below, so the backup
        ' keeps the original number of points.
        For I = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X_Save(I) = Air_Foil_Data_X(I, Airfoil)

            Air_Foil_Data_Y_Save(I) = Air_Foil_Data_Y(I, Airfoil)
        Next I

        ' Save is turned on here only when either registration flag is set; otherwise it keeps the
        ' state it already had.
        If FullRegistrationFlag Or StudentRegistrationFlag Then
            mnuFileSave.Enabled = True
        End If
        If Expired_Flag Then
            mnuFileOpen.Enabled = False
        End If

        Option_Flag_Set()

        dTheta = 4 * Degree

        ' The working grid always has 91 points, whatever the loaded airfoil had.
        Foil_Data_Count(Airfoil) = 91

        For I = 1 To Foil_Data_Count(Airfoil)
            ' Theta steps by 4 * Degree, so I = 1 gives Theta 0 and X_Data (1 + 1) / 2 = 1, and I
            ' = 91 gives Theta 90 * 4 * Degree = 360 * Degree.
            Circle_Theta(I) = (I - 1) * 4 * Degree

            X_Data(I) = (1 + Math.Cos(Circle_Theta(I))) / 2

            ' The coordinates start at zero and are filled by the creation routines called below.
            Air_Foil_Data_X(I, Airfoil) = 0

            Air_Foil_Data_Y(I, Airfoil) = 0

        Next I

        ' A WinForms scroll bar can only reach Maximum - LargeChange + 1, so this Maximum gives
        ' the bar the same reachable top value as Form1's bar, whatever LargeChange each bar uses.
        Alpha_Adjust_Bar.Maximum = Form1.Alpha_Adjust_Bar.Maximum - Form1.Alpha_Adjust_Bar.LargeChange + 1 + Alpha_Adjust_Bar.LargeChange - 1

        ' The bar holds the angle difference in hundredths of Degree units: Alpha minus A_O_A
        ' equal to 2.5 * Degree gives a Value of 250. A value outside the bar's range raises an
        ' error that goes to ErrorHandler.
        Alpha_Adjust_Bar.Value = 100 * Alpha(Num_Alpha, Airfoil) / Degree - (A_O_A * 100 / Degree)

        A_O_A_Display.Text = "AoA" & vbCrLf & FormatNumber(A_O_A / Degree, 2)

        Airfoil_Name.Text = Design_Name(Airfoil)

        Satisfy_Convergence()

        Update_Bars()

        Create_Airfoil()

        Save_Parameters()
        ' Set up initial state for display front surface only.
        Front_Control = True

        ' Checks the Upper menu item to match Front_Control, so the menu shows the
        ' front-surface-only display that load starts with.
        mnuUpper.Checked = True

        First.Checked = True
        ' This flag provides for pending aerofoil contours to be plotted in black
        ' so that they may be distingushed from the actual airfoil surfaces
        Recovery_Control = False

        Velocity_Draw()
        ' Prevent the first time connection between First and Last points to be
        ' mistaken to be a change.  However, Modified_Airfoil_Flag will still be true
        Modified_Airfoil_Flag = False
        ' Leaves before the handler label so a normal load does not show the error message.
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmCreate.Form_Load subroutine." & vbCrLf & _
                "Please report all errors to errors@design-support.example")

        frmCreateErrorFlag = True
        Exit Sub
	End Sub
	
	Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        ' Set before either branch, so it is True whether the defaults are reloaded or the form
        ' closes.
        Recalculation_Flag = True


        ' When ErrorFlag is set the form stays open and gets a fixed symmetric design instead of
        ' closing.
        If ErrorFlag Then

            Design_Name(Airfoil) = "Default Symmetric"

            Airfoil_Name.Text = Design_Name(Airfoil)
            Symmetric_Create_Option = True

            ContinuousSlope_Option = True

            TrailingEdgeAdjust_Option = True

            ContinuousDisplay_Option = True

            ' Bottom values are the negatives of the top ones: the end slopes are 0.443 and
            ' -0.443, and the recovery slopes are 1.5 and -1.5.
            End_V(Airfoil) = 0.7612

            End_Slope_Top(Airfoil) = 0.443

            Top_Pressure_Recovery(Airfoil) = 1.22581822820098

            Top_Pressure_Recovery_Slope(Airfoil) = 1.5

            End_Slope_Bottom(Airfoil) = -0.443

            Bottom_Pressure_Recovery(Airfoil) = 1.22581822820098

            Bottom_Pressure_Recovery_Slope(Airfoil) = -1.5

            Alpha_Zero(Airfoil) = 0.0000001

            ' Twelve Slope/Theta_Slope pairs with ascending Theta_Slope from 16 to 76; entries 7
            ' to 12 are the negatives of entries 6 to 1 in reverse order, such as Slope 6 and
            ' Slope 7.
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
        Else
            Dim NoSave As String

            ' Display "Are you sure...." if the recently calculated
            ' airfoil has not been saved.
            If Modified_Airfoil_Flag And mnuFileSave.Enabled Then
                NoSave = "The airfoil has not been saved." & vbCrLf & _
                        "Do you really want to end?"
                ' Choosing No leaves the form open with nothing blanked or closed.
                If (MsgBox(NoSave, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If

            BlankDisplay()

            Me.Close()
        End If
    End Sub
	
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		Dim I As Integer
		
		' Cleared so that Cancel is recorded differently from UpdateCalcs, which sets this flag to
		' True.
		Recalculation_Flag = False
		
		BlankDisplay()
		
		Header(Airfoil) = Header_Save
		
		' The count is restored first because the loop below runs to the restored count, not to
		' the 91-point grid.
		Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
		For I = 1 To Foil_Data_Count(Airfoil)
			
			Air_Foil_Data_X(I, Airfoil) = Air_Foil_Data_X_Save(I)
			
			Air_Foil_Data_Y(I, Airfoil) = Air_Foil_Data_Y_Save(I)
			
		Next I
		
		Me.Close()
		
	End Sub
	
    Private Sub SaveAllCreationParametersOnError(ByRef ErrorLocation As String)
        Dim I As Integer
        ' Err.Number is read before the On Error statement, because that statement resets Err and
        ' the original number would be lost.
        Dim ErrorNumber As Integer = Err.Number

        On Error GoTo NestedErrorHandler

        ' Output mode replaces any earlier CreationErrors.txt, so the file only holds the most
        ' recent report.
        FileOpen(1, Current_Directory & "CreationErrors.txt", OpenMode.Output)
        PrintLine(1, "Error in subroutine " & ErrorLocation)
        PrintLine(1, "Error Number: " & Str(ErrorNumber))
        PrintLine(1)
        PrintLine(1, "Num_Airfoil = " & Str(Num_Airfoil))
        PrintLine(1, "Airfoil = " & Str(Airfoil))
        PrintLine(1)
        If Symmetric_Create_Option Then
            PrintLine(1, "Symmetric_Create_Option = True")
        Else
            PrintLine(1, "Symmetric_Create_Option = False")
        End If
        If ContinuousSlope_Option Then
            PrintLine(1, "ContinuousSlope_Option = True")
        Else
            PrintLine(1, "ContinuousSlope_Option = False")
        End If
        If TrailingEdgeAdjust_Option Then
            PrintLine(1, "TrailingEdgeAdjust_Option = True")
        Else
            PrintLine(1, "TrailingEdgeAdjust_Option = False")
        End If
        If ContinuousDisplay_Option Then
            PrintLine(1, "ContinuousDisplay_Option = True")
        Else
            PrintLine(1, "ContinuousDisplay_Option = False")
        End If
        PrintLine(1)
        PrintLine(1, "End_V =" & Str(End_V(Airfoil)))
        PrintLine(1, "End_Slope_Top = " & Str(End_Slope_Top(Airfoil)))
        PrintLine(1, "Top_Pressure_Recovery = " & Str(Top_Pressure_Recovery(Airfoil)))
        PrintLine(1, "Top_Pressure_Recovery_Slope =" & Str(Top_Pressure_Recovery_Slope(Airfoil)))
        PrintLine(1, "End_Slope_Bottom =" & Str(End_Slope_Bottom(Airfoil)))
        PrintLine(1, "Bottom_Pressure_Recovery=" & Str(Bottom_Pressure_Recovery(Airfoil)))
        PrintLine(1, "Bottom_Pressure_Recovery_Slope =" & Str(Bottom_Pressure_Recovery_Slope(Airfoil)))
        PrintLine(1, "Alpha_Zero =" & Str(Alpha_Zero(Airfoil)))
        ' Twelve entries, the same number that UpdateCalcs_Click sets for the default symmetric
        ' design.
        For I = 1 To 12
            PrintLine(1, "Slope " & Str(I) & " =" & Str(Slope(I, Airfoil)))
            PrintLine(1, "Theta_Slope " & Str(I) & " =" & Str(Theta_Slope(I, Airfoil)))
        Next I
        FileClose(1)
        MsgBox("An unexpected error occured in the " & ErrorLocation & " subroutine." & vbCrLf & _
                "A file containing all of the applicable data and setting" & vbCrLf & _
                "has been create.  It is:" & vbCrLf & _
                Current_Directory & "CreationErrors" & vbCrLf & vbCrLf & _
                "Please contact design-support.example by E-mail," & vbCrLf & vbCrLf & _
                "describing what calculations were in progress, and" & vbCrLf & _
                "include the Error.txt file as an attachment to the E-mail." & vbCrLf & _
                "If the error is reproducible and caused by AeroFoil, you will" & vbCrLf & _
                "receive a free upgrade.")
        Exit Sub
NestedErrorHandler:
        ' Runs if writing the report fails, so the file is closed with whatever lines were already
        ' written and the user gets a different message.
        FileClose(1)
        MsgBox("An unexpected error occured in the " & ErrorLocation & " subroutine." & vbCrLf & _
                "but an additional error occured while attempting to save data" & vbCrLf & _
                "for error evaluation.  It was not possible to save all data." & vbCrLf & _
                "A file containing all of the saved data and settings" & vbCrLf & _
                "has been create.  It is:" & vbCrLf & _
                Current_Directory & "CreationErrors" & vbCrLf & vbCrLf & _
                "Please contact design-support.example by E-mail," & vbCrLf & vbCrLf & _
                "describing what calculations were in progress, and" & vbCrLf & _
                "include the Error.txt file as an attachment to the E-mail." & vbCrLf & _
                "If the error is reproducible and caused by AeroFoil, you will" & vbCrLf & _
                "receive a free upgrade.")

    End Sub

End Class
