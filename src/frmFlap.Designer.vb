<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlap
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.Name_Label = New System.Windows.Forms.Label()
		Me.Hinge_Bar = New System.Windows.Forms.HScrollBar()
		Me.Hinge_Label = New System.Windows.Forms.Label()
		Me.HingeY_Bar = New System.Windows.Forms.HScrollBar()
		Me.HingeY_Label = New System.Windows.Forms.Label()
		Me.BreakPoint_Bar = New System.Windows.Forms.HScrollBar()
		Me.BreakPoint_Label = New System.Windows.Forms.Label()
		Me.Angle_Bar = New System.Windows.Forms.HScrollBar()
		Me.Angle_Label = New System.Windows.Forms.Label()
		Me.UpdateCalcs = New System.Windows.Forms.Button()
		Me.Cancel = New System.Windows.Forms.Button()
		Me.MainMenu1.SuspendLayout()
		Me.SuspendLayout()
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
		Me.MainMenu1.Name = "MainMenu1"
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Text = "&Help"
		Me.Name_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name_Label.Location = New System.Drawing.Point(8, 32)
		Me.Name_Label.Name = "Name_Label"
		Me.Name_Label.Size = New System.Drawing.Size(369, 17)
		Me.Name_Label.TabIndex = 0
		Me.Name_Label.Text = "Name"
		Me.Name_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hinge_Bar.Location = New System.Drawing.Point(8, 56)
		Me.Hinge_Bar.Minimum = 500
		Me.Hinge_Bar.Maximum = 959
		Me.Hinge_Bar.Name = "Hinge_Bar"
		Me.Hinge_Bar.Size = New System.Drawing.Size(369, 17)
		Me.Hinge_Bar.TabIndex = 1
		Me.Hinge_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Hinge_Label.Location = New System.Drawing.Point(8, 76)
		Me.Hinge_Label.Name = "Hinge_Label"
		Me.Hinge_Label.Size = New System.Drawing.Size(369, 17)
		Me.Hinge_Label.TabIndex = 2
		Me.Hinge_Label.Text = "Hinge position"
		Me.Hinge_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.HingeY_Bar.Location = New System.Drawing.Point(8, 104)
		Me.HingeY_Bar.Minimum = -100
		Me.HingeY_Bar.Maximum = 109
		Me.HingeY_Bar.Name = "HingeY_Bar"
		Me.HingeY_Bar.Size = New System.Drawing.Size(369, 17)
		Me.HingeY_Bar.TabIndex = 3
		Me.HingeY_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HingeY_Label.Location = New System.Drawing.Point(8, 124)
		Me.HingeY_Label.Name = "HingeY_Label"
		Me.HingeY_Label.Size = New System.Drawing.Size(369, 17)
		Me.HingeY_Label.TabIndex = 4
		Me.HingeY_Label.Text = "Hinge height"
		Me.HingeY_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.BreakPoint_Bar.Location = New System.Drawing.Point(8, 152)
		Me.BreakPoint_Bar.Minimum = 500
		Me.BreakPoint_Bar.Maximum = 959
		Me.BreakPoint_Bar.Name = "BreakPoint_Bar"
		Me.BreakPoint_Bar.Size = New System.Drawing.Size(369, 17)
		Me.BreakPoint_Bar.TabIndex = 5
		Me.BreakPoint_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BreakPoint_Label.Location = New System.Drawing.Point(8, 172)
		Me.BreakPoint_Label.Name = "BreakPoint_Label"
		Me.BreakPoint_Label.Size = New System.Drawing.Size(369, 17)
		Me.BreakPoint_Label.TabIndex = 6
		Me.BreakPoint_Label.Text = "Break point"
		Me.BreakPoint_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Angle_Bar.Location = New System.Drawing.Point(8, 200)
		Me.Angle_Bar.Minimum = -300
		Me.Angle_Bar.Maximum = 309
		Me.Angle_Bar.Name = "Angle_Bar"
		Me.Angle_Bar.Size = New System.Drawing.Size(369, 17)
		Me.Angle_Bar.TabIndex = 7
		Me.Angle_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Angle_Label.Location = New System.Drawing.Point(8, 220)
		Me.Angle_Label.Name = "Angle_Label"
		Me.Angle_Label.Size = New System.Drawing.Size(369, 17)
		Me.Angle_Label.TabIndex = 8
		Me.Angle_Label.Text = "Deflection"
		Me.Angle_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.UpdateCalcs.Location = New System.Drawing.Point(224, 248)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.Size = New System.Drawing.Size(73, 25)
		Me.UpdateCalcs.TabIndex = 9
		Me.UpdateCalcs.Text = "OK"
		Me.Cancel.Location = New System.Drawing.Point(304, 248)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.Size = New System.Drawing.Size(73, 25)
		Me.Cancel.TabIndex = 10
		Me.Cancel.Text = "Cancel"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(385, 281)
		Me.ControlBox = False
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.MainMenu1, Me.Name_Label, Me.Hinge_Bar, Me.Hinge_Label, Me.HingeY_Bar, Me.HingeY_Label, Me.BreakPoint_Bar, Me.BreakPoint_Label, Me.Angle_Bar, Me.Angle_Label, Me.UpdateCalcs, Me.Cancel})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MainMenuStrip = Me.MainMenu1
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFlap"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Control Surface Modeling"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Name_Label As System.Windows.Forms.Label
	Public WithEvents Hinge_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Hinge_Label As System.Windows.Forms.Label
	Public WithEvents HingeY_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents HingeY_Label As System.Windows.Forms.Label
	Public WithEvents BreakPoint_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents BreakPoint_Label As System.Windows.Forms.Label
	Public WithEvents Angle_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Angle_Label As System.Windows.Forms.Label
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Cancel As System.Windows.Forms.Button
End Class
