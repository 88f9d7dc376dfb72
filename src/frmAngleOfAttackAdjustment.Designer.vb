<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAngleOfAttackAdjustment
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
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public WithEvents Number_Change_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Num_Alpha_Display As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Angle_Change_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Reset_All As System.Windows.Forms.RadioButton
	Public WithEvents Max_Select As System.Windows.Forms.RadioButton
	Public WithEvents Min_Select As System.Windows.Forms.RadioButton
	Public WithEvents Angle_Display As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAngleOfAttackAdjustment))
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.UpdateCalcs = New System.Windows.Forms.Button()
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Number_Change_Bar = New System.Windows.Forms.HScrollBar()
		Me.Num_Alpha_Display = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Angle_Change_Bar = New System.Windows.Forms.HScrollBar()
		Me.Reset_All = New System.Windows.Forms.RadioButton()
		Me.Max_Select = New System.Windows.Forms.RadioButton()
		Me.Min_Select = New System.Windows.Forms.RadioButton()
		Me.Angle_Display = New System.Windows.Forms.Label()
		Me.Picture1 = New System.Windows.Forms.PictureBox()
		Me.MainMenu1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(440, 24)
		Me.MainMenu1.TabIndex = 11
		'
		'mnuHelp
		'
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'UpdateCalcs
		'
		Me.UpdateCalcs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UpdateCalcs.BackColor = System.Drawing.SystemColors.Control
		Me.UpdateCalcs.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UpdateCalcs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.UpdateCalcs.Location = New System.Drawing.Point(375, 512)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
		Me.UpdateCalcs.TabIndex = 10
		Me.UpdateCalcs.Text = "OK"
		Me.UpdateCalcs.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Number_Change_Bar)
		Me.Frame2.Controls.Add(Me.Num_Alpha_Display)
		Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(260, 24)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(161, 65)
		Me.Frame2.TabIndex = 5
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Number"
		'
		'Number_Change_Bar
		'
		Me.Number_Change_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Number_Change_Bar.LargeChange = 2
		Me.Number_Change_Bar.Location = New System.Drawing.Point(8, 40)
		Me.Number_Change_Bar.Maximum = 31
		Me.Number_Change_Bar.Minimum = 8
		Me.Number_Change_Bar.Name = "Number_Change_Bar"
		Me.Number_Change_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Number_Change_Bar.Size = New System.Drawing.Size(121, 17)
		Me.Number_Change_Bar.TabIndex = 8
		Me.Number_Change_Bar.TabStop = True
		Me.Number_Change_Bar.Value = 16
		'
		'Num_Alpha_Display
		'
		Me.Num_Alpha_Display.BackColor = System.Drawing.SystemColors.Control
		Me.Num_Alpha_Display.Cursor = System.Windows.Forms.Cursors.Default
		Me.Num_Alpha_Display.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Num_Alpha_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Num_Alpha_Display.Location = New System.Drawing.Point(136, 40)
		Me.Num_Alpha_Display.Name = "Num_Alpha_Display"
		Me.Num_Alpha_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Num_Alpha_Display.Size = New System.Drawing.Size(17, 17)
		Me.Num_Alpha_Display.TabIndex = 9
		Me.Num_Alpha_Display.Text = "00"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Angle_Change_Bar)
		Me.Frame1.Controls.Add(Me.Reset_All)
		Me.Frame1.Controls.Add(Me.Max_Select)
		Me.Frame1.Controls.Add(Me.Min_Select)
		Me.Frame1.Controls.Add(Me.Angle_Display)
		Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(18, 24)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(233, 65)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Minimum and Maximum"
		'
		'Angle_Change_Bar
		'
		Me.Angle_Change_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Angle_Change_Bar.LargeChange = 25
		Me.Angle_Change_Bar.Location = New System.Drawing.Point(8, 40)
		Me.Angle_Change_Bar.Maximum = 4024
		Me.Angle_Change_Bar.Name = "Angle_Change_Bar"
		Me.Angle_Change_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Angle_Change_Bar.Size = New System.Drawing.Size(185, 17)
		Me.Angle_Change_Bar.TabIndex = 6
		Me.Angle_Change_Bar.TabStop = True
		'
		'Reset_All
		'
		Me.Reset_All.BackColor = System.Drawing.SystemColors.Control
		Me.Reset_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.Reset_All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Reset_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Reset_All.Location = New System.Drawing.Point(173, 16)
		Me.Reset_All.Name = "Reset_All"
		Me.Reset_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Reset_All.Size = New System.Drawing.Size(57, 17)
		Me.Reset_All.TabIndex = 4
		Me.Reset_All.TabStop = True
		Me.Reset_All.Text = "Reset"
		Me.Reset_All.UseVisualStyleBackColor = False
		'
		'Max_Select
		'
		Me.Max_Select.BackColor = System.Drawing.SystemColors.Control
		Me.Max_Select.Cursor = System.Windows.Forms.Cursors.Default
		Me.Max_Select.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Max_Select.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Max_Select.Location = New System.Drawing.Point(92, 16)
		Me.Max_Select.Name = "Max_Select"
		Me.Max_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Max_Select.Size = New System.Drawing.Size(74, 17)
		Me.Max_Select.TabIndex = 3
		Me.Max_Select.TabStop = True
		Me.Max_Select.Text = "Maximum"
		Me.Max_Select.UseVisualStyleBackColor = False
		'
		'Min_Select
		'
		Me.Min_Select.BackColor = System.Drawing.SystemColors.Control
		Me.Min_Select.Checked = True
		Me.Min_Select.Cursor = System.Windows.Forms.Cursors.Default
		Me.Min_Select.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Min_Select.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Min_Select.Location = New System.Drawing.Point(8, 16)
		Me.Min_Select.Name = "Min_Select"
		Me.Min_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Min_Select.Size = New System.Drawing.Size(68, 17)
		Me.Min_Select.TabIndex = 2
		Me.Min_Select.TabStop = True
		Me.Min_Select.Text = "Minimum"
		Me.Min_Select.UseVisualStyleBackColor = False
		'
		'Angle_Display
		'
		Me.Angle_Display.BackColor = System.Drawing.SystemColors.Control
		Me.Angle_Display.Cursor = System.Windows.Forms.Cursors.Default
		Me.Angle_Display.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Angle_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Angle_Display.Location = New System.Drawing.Point(192, 40)
		Me.Angle_Display.Name = "Angle_Display"
		Me.Angle_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Angle_Display.Size = New System.Drawing.Size(33, 17)
		Me.Angle_Display.TabIndex = 7
		Me.Angle_Display.Text = "-8.00"
		Me.Angle_Display.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Picture1
		'
		Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
							Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Picture1.BackColor = System.Drawing.Color.White
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(18, 96)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(403, 409)
		Me.Picture1.TabIndex = 0
		Me.Picture1.TabStop = False
		'
		'frmAngleOfAttackAdjustment
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(440, 543)
		Me.ControlBox = False
		Me.Controls.Add(Me.UpdateCalcs)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 41)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAngleOfAttackAdjustment"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Angle Of Attack"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
