' Declares part of a Windows Forms dialog. The constructor builds its controls through
' InitializeComponent, and the Dispose override releases the designer's component container.
' Fields hold the form's buttons, vertical and horizontal scroll bars, six radio buttons, labels,
' a name text box, and open and save file dialogs. Controls declared WithEvents can be wired to
' handlers through Handles clauses. Private fixed-size Double arrays, counters and flags at the
' end hold working state for the form's members.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The control fields below stay Nothing until they are assigned, so InitializeComponent has to
	''' run before any of them is used.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose, when Disposing is True. On
		' the finalizer path only the base cleanup runs.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Base Form.Dispose runs on both paths so the form's own handle and control collection are
		' always released.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Pressure_Recovery_Slope_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents End_Slope_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents End_V_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents Pressure_Recovery_Magnitude_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents Sixth As System.Windows.Forms.RadioButton
	Public WithEvents Fifth As System.Windows.Forms.RadioButton
	Public WithEvents Forth As System.Windows.Forms.RadioButton
	Public WithEvents Third As System.Windows.Forms.RadioButton
	Public WithEvents Second As System.Windows.Forms.RadioButton
	Public WithEvents First As System.Windows.Forms.RadioButton
	Public WithEvents Slope_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents Chord_Location_Bar As System.Windows.Forms.HScrollBar
	''' <summary>
	''' These dialogs are declared without WithEvents, so no Handles clause can bind to their
	''' events.
	''' </summary>
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents Restore_Previous As System.Windows.Forms.Button
	Public WithEvents Airfoil_Name As System.Windows.Forms.TextBox
	Public WithEvents Alpha_Adjust_Bar As System.Windows.Forms.VScrollBar
	Public WithEvents Create_Button As System.Windows.Forms.Button
	Public WithEvents Trailing_Edge_Slope As System.Windows.Forms.Label
	Public WithEvents End_Magnitude As System.Windows.Forms.Label
	Public WithEvents Entry_Slope As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Pressure_Recovery_Magnitude As System.Windows.Forms.Label
	Public WithEvents Slope_Degree As System.Windows.Forms.Label
	Public WithEvents Chord_X As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents A_O_A_Display As System.Windows.Forms.Label
	Public WithEvents Pitch As System.Windows.Forms.Label
	Public WithEvents Lift As System.Windows.Forms.Label
	Public WithEvents Thickness_Label As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
#End Region
	''' <summary>
	''' VB array bounds are inclusive, so each of these arrays holds 251 elements, indices 0 through
	''' 250.
	''' </summary>
	Private Spline_Coef(250) As Double
	Private Spline_Count As Integer
	Private Theta_X(250) As Double
	Private Y_Temp(250) As Double
	Private frmCreateErrorFlag As Boolean
	Private Front_Control As Boolean
	Private Recovery_Control As Boolean
	Private Foil_Data_Count_Save As Integer
	Private Header_Save As String
	''' <summary>
	''' Both _Save arrays have the same 251-element size as Spline_Coef, Theta_X and Y_Temp.
	''' </summary>
	Private Air_Foil_Data_X_Save(250) As Double
	Private Air_Foil_Data_Y_Save(250) As Double
	''' <summary>
	''' Q_Temp and Angle_Temp each hold 131 elements, indices 0 to 130.
	''' </summary>
	Private Q_Temp(130) As Double
	Private Angle_Temp(130) As Double
	''' <summary>
	''' These four arrays each hold 92 elements, indices 0 to 91.
	''' </summary>
	Private dX_dTheta(91) As Double
	Private dY_dTheta(91) As Double
	Private dX_Coef(91) As Double
	Private dY_Coef(91) As Double
End Class
