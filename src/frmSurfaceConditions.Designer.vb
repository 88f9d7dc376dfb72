<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSurfaceConditions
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
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Lower_Transition_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Upper_Transition_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Lower_Surface_Transition As System.Windows.Forms.Label
	Public WithEvents Upper_Surface_Transition As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Roughness_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Roughness_Label As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSurfaceConditions))
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.Cancel = New System.Windows.Forms.Button()
		Me.UpdateCalcs = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Lower_Transition_Bar = New System.Windows.Forms.HScrollBar()
		Me.Upper_Transition_Bar = New System.Windows.Forms.HScrollBar()
		Me.Lower_Surface_Transition = New System.Windows.Forms.Label()
		Me.Upper_Surface_Transition = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me.Roughness_Bar = New System.Windows.Forms.HScrollBar()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Roughness_Label = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.MainMenu1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(377, 24)
		Me.MainMenu1.TabIndex = 14
		'
		'mnuHelp
		'
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'Cancel
		'
		Me.Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cancel.Location = New System.Drawing.Point(248, 232)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cancel.Size = New System.Drawing.Size(57, 25)
		Me.Cancel.TabIndex = 13
		Me.Cancel.Text = "Cancel"
		Me.Cancel.UseVisualStyleBackColor = False
		'
		'UpdateCalcs
		'
		Me.UpdateCalcs.BackColor = System.Drawing.SystemColors.Control
		Me.UpdateCalcs.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UpdateCalcs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.UpdateCalcs.Location = New System.Drawing.Point(312, 232)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
		Me.UpdateCalcs.TabIndex = 12
		Me.UpdateCalcs.Text = "OK"
		Me.UpdateCalcs.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Lower_Transition_Bar)
		Me.Frame1.Controls.Add(Me.Upper_Transition_Bar)
		Me.Frame1.Controls.Add(Me.Lower_Surface_Transition)
		Me.Frame1.Controls.Add(Me.Upper_Surface_Transition)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 120)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(361, 105)
		Me.Frame1.TabIndex = 4
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Laminar-Turbulent Transition"
		'
		'Lower_Transition_Bar
		'
		Me.Lower_Transition_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lower_Transition_Bar.LargeChange = 25
		Me.Lower_Transition_Bar.Location = New System.Drawing.Point(8, 72)
		Me.Lower_Transition_Bar.Maximum = 1024
		Me.Lower_Transition_Bar.Name = "Lower_Transition_Bar"
		Me.Lower_Transition_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lower_Transition_Bar.Size = New System.Drawing.Size(297, 17)
		Me.Lower_Transition_Bar.TabIndex = 6
		Me.Lower_Transition_Bar.TabStop = True
		'
		'Upper_Transition_Bar
		'
		Me.Upper_Transition_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Upper_Transition_Bar.LargeChange = 25
		Me.Upper_Transition_Bar.Location = New System.Drawing.Point(8, 32)
		Me.Upper_Transition_Bar.Maximum = 1024
		Me.Upper_Transition_Bar.Name = "Upper_Transition_Bar"
		Me.Upper_Transition_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Upper_Transition_Bar.Size = New System.Drawing.Size(297, 17)
		Me.Upper_Transition_Bar.TabIndex = 5
		Me.Upper_Transition_Bar.TabStop = True
		'
		'Lower_Surface_Transition
		'
		Me.Lower_Surface_Transition.BackColor = System.Drawing.SystemColors.Control
		Me.Lower_Surface_Transition.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lower_Surface_Transition.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Lower_Surface_Transition.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lower_Surface_Transition.Location = New System.Drawing.Point(312, 72)
		Me.Lower_Surface_Transition.Name = "Lower_Surface_Transition"
		Me.Lower_Surface_Transition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lower_Surface_Transition.Size = New System.Drawing.Size(41, 17)
		Me.Lower_Surface_Transition.TabIndex = 10
		Me.Lower_Surface_Transition.Text = "Lo_Tran"
		'
		'Upper_Surface_Transition
		'
		Me.Upper_Surface_Transition.BackColor = System.Drawing.SystemColors.Control
		Me.Upper_Surface_Transition.Cursor = System.Windows.Forms.Cursors.Default
		Me.Upper_Surface_Transition.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Upper_Surface_Transition.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Upper_Surface_Transition.Location = New System.Drawing.Point(312, 32)
		Me.Upper_Surface_Transition.Name = "Upper_Surface_Transition"
		Me.Upper_Surface_Transition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Upper_Surface_Transition.Size = New System.Drawing.Size(41, 17)
		Me.Upper_Surface_Transition.TabIndex = 9
		Me.Upper_Surface_Transition.Text = "Up_Tran"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(8, 56)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(345, 17)
		Me.Label4.TabIndex = 8
		Me.Label4.Text = "Lower Surface"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(345, 17)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "Upper Surface"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.Roughness_Bar)
		Me.Frame4.Controls.Add(Me.Label1)
		Me.Frame4.Controls.Add(Me.Roughness_Label)
		Me.Frame4.Controls.Add(Me.Label12)
		Me.Frame4.Controls.Add(Me.Label9)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(8, 24)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(361, 89)
		Me.Frame4.TabIndex = 0
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Surface Conditions"
		'
		'Roughness_Bar
		'
		Me.Roughness_Bar.Cursor = System.Windows.Forms.Cursors.Default
		Me.Roughness_Bar.LargeChange = 50
		Me.Roughness_Bar.Location = New System.Drawing.Point(8, 24)
		Me.Roughness_Bar.Maximum = 649
		Me.Roughness_Bar.Name = "Roughness_Bar"
		Me.Roughness_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Roughness_Bar.Size = New System.Drawing.Size(297, 17)
		Me.Roughness_Bar.TabIndex = 1
		Me.Roughness_Bar.TabStop = True
		Me.Roughness_Bar.Value = 400
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(184, 64)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(73, 17)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "Roughness"
		'
		'Roughness_Label
		'
		Me.Roughness_Label.BackColor = System.Drawing.SystemColors.Control
		Me.Roughness_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.Roughness_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Roughness_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Roughness_Label.Location = New System.Drawing.Point(320, 24)
		Me.Roughness_Label.Name = "Roughness_Label"
		Me.Roughness_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Roughness_Label.Size = New System.Drawing.Size(33, 17)
		Me.Roughness_Label.TabIndex = 11
		Me.Roughness_Label.Text = "0.00"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(184, 48)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(96, 17)
		Me.Label12.TabIndex = 3
		Me.Label12.Text = "NACA Standard"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(16, 48)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(62, 17)
		Me.Label9.TabIndex = 2
		Me.Label9.Text = "Smooth"
		'
		'frmSurfaceConditions
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(377, 263)
		Me.ControlBox = False
		Me.Controls.Add(Me.Cancel)
		Me.Controls.Add(Me.UpdateCalcs)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 41)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSurfaceConditions"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Surface Conditions"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
