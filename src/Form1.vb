' Holds the designer-generated part of Form1: the WithEvents controls, menu items and dialogs,
' plus private fields for mouse coordinates, per-point boolean flags, paired X/Y double arrays
' with a count, and two display flags. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' Form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Declaring these WithEvents lets event handlers attach with Handles clauses; reassigning a
	''' field moves those handlers to the new object.
	''' </summary>
	Public WithEvents mnuFileOpen As ToolStripMenuItem
	Public WithEvents mnuFileOpenDXF As ToolStripMenuItem
	Public WithEvents mnuFileOpenXYZ As ToolStripMenuItem
	Public WithEvents mnuImportMidLevel As ToolStripMenuItem
	Public WithEvents mnuResetAll As ToolStripMenuItem
	Public WithEvents mnuSeperatorFile1 As ToolStripSeparator
	Public WithEvents mnuNACAGenerate4 As ToolStripMenuItem
	Public WithEvents mnuNACAGenerate6 As ToolStripMenuItem
	Public WithEvents mnuOshkoshGenerate As ToolStripMenuItem
	Public WithEvents mnuCreateMidLevel As ToolStripMenuItem
	Public WithEvents mnuSeperatorFile2 As ToolStripSeparator
	Public WithEvents mnuCreate As ToolStripMenuItem
	Public WithEvents mnuSeperatorFile3 As ToolStripSeparator
	Public WithEvents mnuAirfoilSaveTopFirst As ToolStripMenuItem
	Public WithEvents mnuAirfoilSaveBottomFirst As ToolStripMenuItem
	''' <summary>
	''' These three dialogs lack WithEvents, so their events can only be wired with AddHandler.
	''' </summary>
	Public CommonDialog1Open As OpenFileDialog
	Public CommonDialog1Save As SaveFileDialog
	Public CommonDialog1Print As PrintDialog
	Friend WithEvents Big_Picture As PictureBox
	Friend WithEvents OptionButton1 As Button
	Friend WithEvents OptionButton2 As Button
	Friend WithEvents OptionButton3 As Button
	Friend WithEvents OptionButton0 As Button
	Friend WithEvents OptionButton4 As Button
	Friend WithEvents OptionButton5 As Button
	Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
	Friend WithEvents PrintDialog1 As PrintDialog
	Friend WithEvents PageSetupDialog1 As PageSetupDialog
	Friend WithEvents mnuEditCoordinateData As ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
	Friend WithEvents frameAirfoil As GroupBox
	Friend WithEvents btnAirfoil3 As Button
	Friend WithEvents btnAirfoil2 As Button
	Friend WithEvents btnAirfoil1 As Button

	''' <summary>
	''' These start at 0 when the form is created.
	''' </summary>
	Dim Y1Mouse As Integer
	Dim X1Mouse As Integer
	Dim X2Mouse As Integer
	Dim Y2Mouse As Integer
	Dim MouseX As Integer
	Dim MouseY As Integer
	Dim SmoothFirst As Integer
	Dim SmoothLast As Integer
	''' <summary>
	''' In Visual Basic a bound of 251 gives 252 elements, indices 0 through 251, so every array
	''' here holds 252 entries.
	''' </summary>
	Dim SmoothSelected(251) As Boolean
	Dim Save_X_Data(251) As Double
	Dim Save_Y_Data(251) As Double
	Dim Foil_Data_Count_Save As Integer
	Dim Air_Foil_Data_X_Save(251) As Double
	Dim Air_Foil_Data_Y_Save(251) As Double
	''' <summary>
	''' Both flags start as False.
	''' </summary>
	Dim ShowPoints As Boolean
	Dim DisplaySurfaceVelocityResults As Boolean

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Only an explicit dispose (Disposing True) frees the container; a finalizer call skips it
		' and goes straight to the base class.
		If Disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
End Class
