<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmReynoldsNumberCalculator
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents Altitude_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Visc As System.Windows.Forms.Label
	Public WithEvents OAT As System.Windows.Forms.Label
	Public WithEvents Density As System.Windows.Forms.Label
	Public WithEvents Altitude As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Chord_Length_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Inches As System.Windows.Forms.Label
	Public WithEvents Airfoil_Chord As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Number_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Velocity_Calculation As System.Windows.Forms.RadioButton
	Public WithEvents Reynolds_Number_Calculation As System.Windows.Forms.RadioButton
	Public WithEvents MachNumber As System.Windows.Forms.Label
	Public WithEvents MPH As System.Windows.Forms.Label
	Public WithEvents Free_Stream_Velocity As System.Windows.Forms.Label
	Public WithEvents Reynold As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Metre As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents ViscSI As System.Windows.Forms.Label
	Public WithEvents OATSI As System.Windows.Forms.Label
	Public WithEvents DensitySI As System.Windows.Forms.Label
	Public WithEvents AltitudeSI As System.Windows.Forms.Label
	Public WithEvents MPS As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReynoldsNumberCalculator))
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.UpdateCalcs = New System.Windows.Forms.Button()
		Me.Cancel = New System.Windows.Forms.Button()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.ViscSI = New System.Windows.Forms.Label()
		Me.OATSI = New System.Windows.Forms.Label()
		Me.DensitySI = New System.Windows.Forms.Label()
		Me.AltitudeSI = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Altitude_Bar = New System.Windows.Forms.HScrollBar()
		Me.Visc = New System.Windows.Forms.Label()
		Me.OAT = New System.Windows.Forms.Label()
		Me.Density = New System.Windows.Forms.Label()
		Me.Altitude = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Metre = New System.Windows.Forms.Label()
		Me.Chord_Length_Bar = New System.Windows.Forms.HScrollBar()
		Me.Inches = New System.Windows.Forms.Label()
		Me.Airfoil_Chord = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.MPS = New System.Windows.Forms.Label()
		Me.Number_Bar = New System.Windows.Forms.HScrollBar()
		Me.Velocity_Calculation = New System.Windows.Forms.RadioButton()
		Me.Reynolds_Number_Calculation = New System.Windows.Forms.RadioButton()
		Me.MachNumber = New System.Windows.Forms.Label()
		Me.MPH = New System.Windows.Forms.Label()
		Me.Free_Stream_Velocity = New System.Windows.Forms.Label()
		Me.Reynold = New System.Windows.Forms.Label()
		Me.MainMenu1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(377, 24)
		Me.MainMenu1.TabIndex = 16
		'
		'mnuHelp
		'
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'UpdateCalcs
		'
		Me.UpdateCalcs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UpdateCalcs.BackColor = System.Drawing.SystemColors.Control
		Me.UpdateCalcs.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UpdateCalcs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.UpdateCalcs.Location = New System.Drawing.Point(312, 358)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
		Me.UpdateCalcs.TabIndex = 7
		Me.UpdateCalcs.Text = "OK"
		Me.UpdateCalcs.UseVisualStyleBackColor = False
		'
		'Cancel
		'
		Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cancel.Location = New System.Drawing.Point(247, 358)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cancel.Size = New System.Drawing.Size(57, 25)
		Me.Cancel.TabIndex = 6
		Me.Cancel.Text = "Cancel"
		Me.Cancel.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.ViscSI)
		Me.Frame3.Controls.Add(Me.OATSI)
		Me.Frame3.Controls.Add(Me.DensitySI)
		Me.Frame3.Controls.Add(Me.AltitudeSI)
		Me.Frame3.Controls.Add(Me.Label1)
		Me.Frame3.Controls.Add(Me.Label6)
		Me.Frame3.Controls.Add(Me.Label7)
		Me.Frame3.Controls.Add(Me.Label8)
		Me.Frame3.Controls.Add(Me.Altitude_Bar)
		Me.Frame3.Controls.Add(Me.Visc)
		Me.Frame3.Controls.Add(Me.OAT)
		Me.Frame3.Controls.Add(Me.Density)
		Me.Frame3.Controls.Add(Me.Altitude)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(8, 252)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(361, 100)
		Me.Frame3.TabIndex = 15
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Altitude Parameters"
		'
		'ViscSI
		'
		Me.ViscSI.BackColor = System.Drawing.SystemColors.Control
		Me.ViscSI.Cursor = System.Windows.Forms.Cursors.Default
		Me.ViscSI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ViscSI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ViscSI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.ViscSI.Location = New System.Drawing.Point(244, 80)
		Me.ViscSI.Name = "ViscSI"
		Me.ViscSI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ViscSI.Size = New System.Drawing.Size(94, 14)
		Me.ViscSI.TabIndex = 36
		Me.ViscSI.Text = "0.000000 Pa-sec"
		Me.ViscSI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'OATSI
		'
		Me.OATSI.BackColor = System.Drawing.SystemColors.Control
		Me.OATSI.Cursor = System.Windows.Forms.Cursors.Default
		Me.OATSI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OATSI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OATSI.Location = New System.Drawing.Point(179, 80)
		Me.OATSI.Name = "OATSI"
		Me.OATSI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OATSI.Size = New System.Drawing.Size(49, 14)
		Me.OATSI.TabIndex = 35
		Me.OATSI.Text = "00.0 C"
		Me.OATSI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'DensitySI
		'
		Me.DensitySI.BackColor = System.Drawing.SystemColors.Control
		Me.DensitySI.Cursor = System.Windows.Forms.Cursors.Default
		Me.DensitySI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DensitySI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DensitySI.Location = New System.Drawing.Point(66, 80)
		Me.DensitySI.Name = "DensitySI"
		Me.DensitySI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DensitySI.Size = New System.Drawing.Size(98, 14)
		Me.DensitySI.TabIndex = 34
		Me.DensitySI.Text = "0.0000000 kg/m^3"
		Me.DensitySI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AltitudeSI
		'
		Me.AltitudeSI.BackColor = System.Drawing.SystemColors.Control
		Me.AltitudeSI.Cursor = System.Windows.Forms.Cursors.Default
		Me.AltitudeSI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AltitudeSI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AltitudeSI.Location = New System.Drawing.Point(7, 80)
		Me.AltitudeSI.Name = "AltitudeSI"
		Me.AltitudeSI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AltitudeSI.Size = New System.Drawing.Size(57, 14)
		Me.AltitudeSI.TabIndex = 33
		Me.AltitudeSI.Text = "0,000 m"
		Me.AltitudeSI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(258, 49)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(79, 15)
		Me.Label1.TabIndex = 32
		Me.Label1.Text = "Viscosity"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(169, 49)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(76, 15)
		Me.Label6.TabIndex = 31
		Me.Label6.Text = "Temperature"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(88, 49)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(65, 15)
		Me.Label7.TabIndex = 30
		Me.Label7.Text = "Density"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(13, 49)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(57, 15)
		Me.Label8.TabIndex = 29
		Me.Label8.Text = "Altitude"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Altitude_Bar
		'
		Me.Altitude_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Altitude_Bar.LargeChange = 200
		Me.Altitude_Bar.Location = New System.Drawing.Point(8, 24)
		Me.Altitude_Bar.Maximum = 32999
		Me.Altitude_Bar.Name = "Altitude_Bar"
		Me.Altitude_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Altitude_Bar.Size = New System.Drawing.Size(345, 17)
		Me.Altitude_Bar.SmallChange = 50
		Me.Altitude_Bar.TabIndex = 5
		Me.Altitude_Bar.TabStop = True
		'
		'Visc
		'
		Me.Visc.BackColor = System.Drawing.SystemColors.Control
		Me.Visc.Cursor = System.Windows.Forms.Cursors.Default
		Me.Visc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Visc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Visc.Location = New System.Drawing.Point(244, 63)
		Me.Visc.Name = "Visc"
		Me.Visc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Visc.Size = New System.Drawing.Size(112, 14)
		Me.Visc.TabIndex = 28
		Me.Visc.Text = "0.000000 lb-sec/ft^2"
		Me.Visc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'OAT
		'
		Me.OAT.BackColor = System.Drawing.SystemColors.Control
		Me.OAT.Cursor = System.Windows.Forms.Cursors.Default
		Me.OAT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OAT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OAT.Location = New System.Drawing.Point(178, 63)
		Me.OAT.Name = "OAT"
		Me.OAT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OAT.Size = New System.Drawing.Size(49, 14)
		Me.OAT.TabIndex = 27
		Me.OAT.Text = "00.0 F"
		Me.OAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Density
		'
		Me.Density.BackColor = System.Drawing.SystemColors.Control
		Me.Density.Cursor = System.Windows.Forms.Cursors.Default
		Me.Density.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Density.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Density.Location = New System.Drawing.Point(66, 63)
		Me.Density.Name = "Density"
		Me.Density.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Density.Size = New System.Drawing.Size(108, 14)
		Me.Density.TabIndex = 26
		Me.Density.Text = "0.0000000 slugs/ft^3"
		Me.Density.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Altitude
		'
		Me.Altitude.BackColor = System.Drawing.SystemColors.Control
		Me.Altitude.Cursor = System.Windows.Forms.Cursors.Default
		Me.Altitude.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Altitude.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Altitude.Location = New System.Drawing.Point(6, 63)
		Me.Altitude.Name = "Altitude"
		Me.Altitude.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Altitude.Size = New System.Drawing.Size(57, 14)
		Me.Altitude.TabIndex = 25
		Me.Altitude.Text = "0,000 ft"
		Me.Altitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Metre)
		Me.Frame2.Controls.Add(Me.Chord_Length_Bar)
		Me.Frame2.Controls.Add(Me.Inches)
		Me.Frame2.Controls.Add(Me.Airfoil_Chord)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 175)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(361, 66)
		Me.Frame2.TabIndex = 12
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Chord Length"
		'
		'Metre
		'
		Me.Metre.BackColor = System.Drawing.SystemColors.Control
		Me.Metre.Cursor = System.Windows.Forms.Cursors.Default
		Me.Metre.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Metre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Metre.Location = New System.Drawing.Point(224, 46)
		Me.Metre.Name = "Metre"
		Me.Metre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Metre.Size = New System.Drawing.Size(50, 17)
		Me.Metre.TabIndex = 25
		Me.Metre.Text = "0.000 m"
		Me.Metre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Chord_Length_Bar
		'
		Me.Chord_Length_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Chord_Length_Bar.LargeChange = 200
		Me.Chord_Length_Bar.Location = New System.Drawing.Point(8, 24)
		Me.Chord_Length_Bar.Maximum = 12199
		Me.Chord_Length_Bar.Minimum = 200
		Me.Chord_Length_Bar.Name = "Chord_Length_Bar"
		Me.Chord_Length_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Chord_Length_Bar.Size = New System.Drawing.Size(345, 17)
		Me.Chord_Length_Bar.SmallChange = 25
		Me.Chord_Length_Bar.TabIndex = 4
		Me.Chord_Length_Bar.TabStop = True
		Me.Chord_Length_Bar.Value = 4800
		'
		'Inches
		'
		Me.Inches.BackColor = System.Drawing.SystemColors.Control
		Me.Inches.Cursor = System.Windows.Forms.Cursors.Default
		Me.Inches.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Inches.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Inches.Location = New System.Drawing.Point(135, 46)
		Me.Inches.Name = "Inches"
		Me.Inches.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Inches.Size = New System.Drawing.Size(86, 17)
		Me.Inches.TabIndex = 24
		Me.Inches.Text = "000.00 inches"
		Me.Inches.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Airfoil_Chord
		'
		Me.Airfoil_Chord.BackColor = System.Drawing.SystemColors.Control
		Me.Airfoil_Chord.Cursor = System.Windows.Forms.Cursors.Default
		Me.Airfoil_Chord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Airfoil_Chord.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Airfoil_Chord.Location = New System.Drawing.Point(78, 46)
		Me.Airfoil_Chord.Name = "Airfoil_Chord"
		Me.Airfoil_Chord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Airfoil_Chord.Size = New System.Drawing.Size(54, 17)
		Me.Airfoil_Chord.TabIndex = 23
		Me.Airfoil_Chord.Text = "00.00 ft"
		Me.Airfoil_Chord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.MPS)
		Me.Frame1.Controls.Add(Me.Number_Bar)
		Me.Frame1.Controls.Add(Me.Velocity_Calculation)
		Me.Frame1.Controls.Add(Me.Reynolds_Number_Calculation)
		Me.Frame1.Controls.Add(Me.MachNumber)
		Me.Frame1.Controls.Add(Me.MPH)
		Me.Frame1.Controls.Add(Me.Free_Stream_Velocity)
		Me.Frame1.Controls.Add(Me.Reynold)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 32)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(361, 133)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Reynolds Number/ Free Stream Velocity"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(98, 112)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(79, 14)
		Me.Label4.TabIndex = 33
		Me.Label4.Text = "Mach Number: "
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(76, 63)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(98, 14)
		Me.Label3.TabIndex = 32
		Me.Label3.Text = "Reynolds Number: "
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(115, 79)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(113, 14)
		Me.Label2.TabIndex = 17
		Me.Label2.Text = "Free Stream Velocity: "
		'
		'MPS
		'
		Me.MPS.BackColor = System.Drawing.SystemColors.Control
		Me.MPS.Cursor = System.Windows.Forms.Cursors.Default
		Me.MPS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MPS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MPS.Location = New System.Drawing.Point(236, 95)
		Me.MPS.Name = "MPS"
		Me.MPS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MPS.Size = New System.Drawing.Size(78, 17)
		Me.MPS.TabIndex = 31
		Me.MPS.Text = "00000.0 m/sec"
		Me.MPS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Number_Bar
		'
		Me.Number_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Number_Bar.LargeChange = 50
		Me.Number_Bar.Location = New System.Drawing.Point(8, 40)
		Me.Number_Bar.Maximum = 10049
		Me.Number_Bar.Minimum = 1
		Me.Number_Bar.Name = "Number_Bar"
		Me.Number_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Number_Bar.Size = New System.Drawing.Size(345, 17)
		Me.Number_Bar.TabIndex = 3
		Me.Number_Bar.TabStop = True
		Me.Number_Bar.Value = 10
		'
		'Velocity_Calculation
		'
		Me.Velocity_Calculation.BackColor = System.Drawing.SystemColors.Control
		Me.Velocity_Calculation.Cursor = System.Windows.Forms.Cursors.Default
		Me.Velocity_Calculation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Velocity_Calculation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Velocity_Calculation.Location = New System.Drawing.Point(184, 16)
		Me.Velocity_Calculation.Name = "Velocity_Calculation"
		Me.Velocity_Calculation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Velocity_Calculation.Size = New System.Drawing.Size(142, 17)
		Me.Velocity_Calculation.TabIndex = 2
		Me.Velocity_Calculation.TabStop = True
		Me.Velocity_Calculation.Text = "Free Stream Velocity"
		Me.Velocity_Calculation.UseVisualStyleBackColor = False
		'
		'Reynolds_Number_Calculation
		'
		Me.Reynolds_Number_Calculation.BackColor = System.Drawing.SystemColors.Control
		Me.Reynolds_Number_Calculation.Checked = True
		Me.Reynolds_Number_Calculation.Cursor = System.Windows.Forms.Cursors.Default
		Me.Reynolds_Number_Calculation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Reynolds_Number_Calculation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Reynolds_Number_Calculation.Location = New System.Drawing.Point(40, 16)
		Me.Reynolds_Number_Calculation.Name = "Reynolds_Number_Calculation"
		Me.Reynolds_Number_Calculation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Reynolds_Number_Calculation.Size = New System.Drawing.Size(131, 17)
		Me.Reynolds_Number_Calculation.TabIndex = 1
		Me.Reynolds_Number_Calculation.TabStop = True
		Me.Reynolds_Number_Calculation.Text = "Reynolds Number"
		Me.Reynolds_Number_Calculation.UseVisualStyleBackColor = False
		'
		'MachNumber
		'
		Me.MachNumber.BackColor = System.Drawing.SystemColors.Control
		Me.MachNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.MachNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MachNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MachNumber.Location = New System.Drawing.Point(182, 113)
		Me.MachNumber.Name = "MachNumber"
		Me.MachNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MachNumber.Size = New System.Drawing.Size(63, 14)
		Me.MachNumber.TabIndex = 30
		Me.MachNumber.Text = "0.000"
		Me.MachNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'MPH
		'
		Me.MPH.BackColor = System.Drawing.SystemColors.Control
		Me.MPH.Cursor = System.Windows.Forms.Cursors.Default
		Me.MPH.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MPH.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MPH.Location = New System.Drawing.Point(124, 95)
		Me.MPH.Name = "MPH"
		Me.MPH.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MPH.Size = New System.Drawing.Size(109, 17)
		Me.MPH.TabIndex = 22
		Me.MPH.Text = "000000.0 miles/hour"
		Me.MPH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Free_Stream_Velocity
		'
		Me.Free_Stream_Velocity.BackColor = System.Drawing.SystemColors.Control
		Me.Free_Stream_Velocity.Cursor = System.Windows.Forms.Cursors.Default
		Me.Free_Stream_Velocity.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Free_Stream_Velocity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Free_Stream_Velocity.Location = New System.Drawing.Point(42, 95)
		Me.Free_Stream_Velocity.Name = "Free_Stream_Velocity"
		Me.Free_Stream_Velocity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Free_Stream_Velocity.Size = New System.Drawing.Size(79, 17)
		Me.Free_Stream_Velocity.TabIndex = 21
		Me.Free_Stream_Velocity.Text = "00000.0 ft/sec"
		Me.Free_Stream_Velocity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Reynold
		'
		Me.Reynold.BackColor = System.Drawing.SystemColors.Control
		Me.Reynold.Cursor = System.Windows.Forms.Cursors.Default
		Me.Reynold.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Reynold.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Reynold.Location = New System.Drawing.Point(178, 64)
		Me.Reynold.Name = "Reynold"
		Me.Reynold.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Reynold.Size = New System.Drawing.Size(67, 14)
		Me.Reynold.TabIndex = 20
		Me.Reynold.Text = "1,000,000"
		Me.Reynold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmReynoldsNumberCalculator
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(377, 388)
		Me.ControlBox = False
		Me.Controls.Add(Me.UpdateCalcs)
		Me.Controls.Add(Me.Cancel)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmReynoldsNumberCalculator"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Reynolds Number"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
#End Region
End Class
