' Declares the form class for a dialog, with its construction and disposal, its controls held as
' WithEvents fields, and private fields that keep a saved point count, header, file name and X/Y
' point arrays. The controls are three groups of horizontal scroll bars with labels, a set of
' radio buttons, group boxes, two buttons and a menu strip with a help item.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmNACAGenerate6
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The base Form constructor runs first, and then InitializeComponent creates and places the
	''' controls before any other code uses them.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call, so the component container is
		' released there and not from the finalizer.
		If Disposing Then
			' The container can be Nothing, so it is checked before disposing.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base Form is disposed on both paths, whatever the value of Disposing.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declaring the controls WithEvents lets handler methods bind to their events with Handles
	''' clauses.
	''' </summary>
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents MeanLine3_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine2_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine1_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine3 As System.Windows.Forms.Label
	Public WithEvents MeanLine2 As System.Windows.Forms.Label
	Public WithEvents MeanLine1 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents Design_Lift3_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift2_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift1_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift3 As System.Windows.Forms.Label
	Public WithEvents Design_Lift2 As System.Windows.Forms.Label
	Public WithEvents Design_Lift1 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents NACA747 As System.Windows.Forms.RadioButton
	Public WithEvents NACA67 As System.Windows.Forms.RadioButton
	Public WithEvents NACA66 As System.Windows.Forms.RadioButton
	Public WithEvents NACA65A As System.Windows.Forms.RadioButton
	Public WithEvents NACA65 As System.Windows.Forms.RadioButton
	Public WithEvents NACA64A As System.Windows.Forms.RadioButton
	Public WithEvents NACA64 As System.Windows.Forms.RadioButton
	Public WithEvents NACA63A As System.Windows.Forms.RadioButton
	Public WithEvents NACA63 As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Thickness_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Name_Label As System.Windows.Forms.Label
	Public WithEvents Thickness As System.Windows.Forms.Label
	Friend WithEvents Theodorsen As System.Windows.Forms.Label
#End Region

	''' <summary>
	''' These are private per-instance fields, so each open copy of the dialog keeps its own saved
	''' count, header, file name and points.
	''' </summary>
	Dim Foil_Data_Count_Save As Integer
	''' <summary>
	''' In VB.NET both names in this Dim take the As String type.
	''' </summary>
	Dim Header_Save, Data_File_Save As String
	''' <summary>
	''' A bound of 250 gives each array 251 Double elements, indexed 0 through 250.
	''' </summary>
	Dim Air_Foil_Data_X_Save(250), Air_Foil_Data_Y_Save(250) As Double

End Class
