<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeanLineMod
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.FourDigit = New System.Windows.Forms.RadioButton()
		Me.SixDigit = New System.Windows.Forms.RadioButton()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.MaxMean_Bar = New System.Windows.Forms.HScrollBar()
		Me.MaxMean = New System.Windows.Forms.Label()
		Me.MaxMeanPos_Bar = New System.Windows.Forms.HScrollBar()
		Me.MaxMeanPosition = New System.Windows.Forms.Label()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.Design_Lift1_Bar = New System.Windows.Forms.HScrollBar()
		Me.Design_Lift1 = New System.Windows.Forms.Label()
		Me.Design_Lift2_Bar = New System.Windows.Forms.HScrollBar()
		Me.Design_Lift2 = New System.Windows.Forms.Label()
		Me.Design_Lift3_Bar = New System.Windows.Forms.HScrollBar()
		Me.Design_Lift3 = New System.Windows.Forms.Label()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me.MeanLine1_Bar = New System.Windows.Forms.HScrollBar()
		Me.MeanLine1 = New System.Windows.Forms.Label()
		Me.MeanLine2_Bar = New System.Windows.Forms.HScrollBar()
		Me.MeanLine2 = New System.Windows.Forms.Label()
		Me.MeanLine3_Bar = New System.Windows.Forms.HScrollBar()
		Me.MeanLine3 = New System.Windows.Forms.Label()
		Me.Cancel = New System.Windows.Forms.Button()
		Me.UpdateCalcs = New System.Windows.Forms.Button()
		Me.MainMenu1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(385, 24)
		'
		'mnuHelp
		'
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Text = "&Help"
		'
		'Name_Label
		'
		Me.Name_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name_Label.Location = New System.Drawing.Point(8, 28)
		Me.Name_Label.Name = "Name_Label"
		Me.Name_Label.Size = New System.Drawing.Size(369, 17)
		Me.Name_Label.Text = "Name"
		Me.Name_Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Frame2
		'
		Me.Frame2.Controls.Add(Me.FourDigit)
		Me.Frame2.Controls.Add(Me.SixDigit)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.Location = New System.Drawing.Point(8, 48)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(89, 121)
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Mean Line"
		'
		'FourDigit
		'
		Me.FourDigit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FourDigit.Location = New System.Drawing.Point(8, 24)
		Me.FourDigit.Name = "FourDigit"
		Me.FourDigit.Size = New System.Drawing.Size(73, 17)
		Me.FourDigit.Text = "4 Digit"
		'
		'SixDigit
		'
		Me.SixDigit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SixDigit.Location = New System.Drawing.Point(8, 48)
		Me.SixDigit.Name = "SixDigit"
		Me.SixDigit.Size = New System.Drawing.Size(73, 17)
		Me.SixDigit.Text = "6 Series"
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.MaxMean_Bar)
		Me.Frame1.Controls.Add(Me.MaxMean)
		Me.Frame1.Controls.Add(Me.MaxMeanPos_Bar)
		Me.Frame1.Controls.Add(Me.MaxMeanPosition)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.Location = New System.Drawing.Point(104, 48)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(273, 121)
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "4 Digit Mean Camber Line"
		'
		'MaxMean_Bar
		'
		Me.MaxMean_Bar.Location = New System.Drawing.Point(8, 24)
		Me.MaxMean_Bar.Maximum = 1009
		Me.MaxMean_Bar.Name = "MaxMean_Bar"
		Me.MaxMean_Bar.Size = New System.Drawing.Size(257, 17)
		'
		'MaxMean
		'
		Me.MaxMean.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaxMean.Location = New System.Drawing.Point(8, 48)
		Me.MaxMean.Name = "MaxMean"
		Me.MaxMean.Size = New System.Drawing.Size(257, 17)
		Me.MaxMean.Text = "Maximum displacement: 0.00"
		Me.MaxMean.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MaxMeanPos_Bar
		'
		Me.MaxMeanPos_Bar.Location = New System.Drawing.Point(8, 72)
		Me.MaxMeanPos_Bar.Maximum = 809
		Me.MaxMeanPos_Bar.Name = "MaxMeanPos_Bar"
		Me.MaxMeanPos_Bar.Size = New System.Drawing.Size(257, 17)
		'
		'MaxMeanPosition
		'
		Me.MaxMeanPosition.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaxMeanPosition.Location = New System.Drawing.Point(8, 96)
		Me.MaxMeanPosition.Name = "MaxMeanPosition"
		Me.MaxMeanPosition.Size = New System.Drawing.Size(257, 17)
		Me.MaxMeanPosition.Text = "Chordwise position of the mean line maximum: 0.0"
		Me.MaxMeanPosition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Frame3
		'
		Me.Frame3.Controls.Add(Me.Design_Lift1_Bar)
		Me.Frame3.Controls.Add(Me.Design_Lift1)
		Me.Frame3.Controls.Add(Me.Design_Lift2_Bar)
		Me.Frame3.Controls.Add(Me.Design_Lift2)
		Me.Frame3.Controls.Add(Me.Design_Lift3_Bar)
		Me.Frame3.Controls.Add(Me.Design_Lift3)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.Location = New System.Drawing.Point(8, 176)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Size = New System.Drawing.Size(181, 113)
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "6 Series Design Lift Coefficient"
		'
		'Design_Lift1_Bar
		'
		Me.Design_Lift1_Bar.Location = New System.Drawing.Point(8, 24)
		Me.Design_Lift1_Bar.LargeChange = 25
		Me.Design_Lift1_Bar.Maximum = 1024
		Me.Design_Lift1_Bar.Minimum = -1000
		Me.Design_Lift1_Bar.Name = "Design_Lift1_Bar"
		Me.Design_Lift1_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'Design_Lift1
		'
		Me.Design_Lift1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Design_Lift1.Location = New System.Drawing.Point(128, 24)
		Me.Design_Lift1.Name = "Design_Lift1"
		Me.Design_Lift1.Size = New System.Drawing.Size(45, 17)
		Me.Design_Lift1.Text = "0.000"
		Me.Design_Lift1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Design_Lift2_Bar
		'
		Me.Design_Lift2_Bar.Location = New System.Drawing.Point(8, 56)
		Me.Design_Lift2_Bar.LargeChange = 25
		Me.Design_Lift2_Bar.Maximum = 1024
		Me.Design_Lift2_Bar.Minimum = -1000
		Me.Design_Lift2_Bar.Name = "Design_Lift2_Bar"
		Me.Design_Lift2_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'Design_Lift2
		'
		Me.Design_Lift2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Design_Lift2.Location = New System.Drawing.Point(128, 56)
		Me.Design_Lift2.Name = "Design_Lift2"
		Me.Design_Lift2.Size = New System.Drawing.Size(45, 17)
		Me.Design_Lift2.Text = "0.000"
		Me.Design_Lift2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Design_Lift3_Bar
		'
		Me.Design_Lift3_Bar.Location = New System.Drawing.Point(8, 88)
		Me.Design_Lift3_Bar.LargeChange = 25
		Me.Design_Lift3_Bar.Maximum = 1024
		Me.Design_Lift3_Bar.Minimum = -1000
		Me.Design_Lift3_Bar.Name = "Design_Lift3_Bar"
		Me.Design_Lift3_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'Design_Lift3
		'
		Me.Design_Lift3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Design_Lift3.Location = New System.Drawing.Point(128, 88)
		Me.Design_Lift3.Name = "Design_Lift3"
		Me.Design_Lift3.Size = New System.Drawing.Size(45, 17)
		Me.Design_Lift3.Text = "0.000"
		Me.Design_Lift3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Frame4
		'
		Me.Frame4.Controls.Add(Me.MeanLine1_Bar)
		Me.Frame4.Controls.Add(Me.MeanLine1)
		Me.Frame4.Controls.Add(Me.MeanLine2_Bar)
		Me.Frame4.Controls.Add(Me.MeanLine2)
		Me.Frame4.Controls.Add(Me.MeanLine3_Bar)
		Me.Frame4.Controls.Add(Me.MeanLine3)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.Location = New System.Drawing.Point(196, 176)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Size = New System.Drawing.Size(181, 113)
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "6 Series Mean Line (a=)"
		'
		'MeanLine1_Bar
		'
		Me.MeanLine1_Bar.Location = New System.Drawing.Point(8, 24)
		Me.MeanLine1_Bar.LargeChange = 10
		Me.MeanLine1_Bar.Maximum = 109
		Me.MeanLine1_Bar.Name = "MeanLine1_Bar"
		Me.MeanLine1_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'MeanLine1
		'
		Me.MeanLine1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MeanLine1.Location = New System.Drawing.Point(128, 24)
		Me.MeanLine1.Name = "MeanLine1"
		Me.MeanLine1.Size = New System.Drawing.Size(45, 17)
		Me.MeanLine1.Text = "1.00"
		Me.MeanLine1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MeanLine2_Bar
		'
		Me.MeanLine2_Bar.Location = New System.Drawing.Point(8, 56)
		Me.MeanLine2_Bar.LargeChange = 10
		Me.MeanLine2_Bar.Maximum = 109
		Me.MeanLine2_Bar.Name = "MeanLine2_Bar"
		Me.MeanLine2_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'MeanLine2
		'
		Me.MeanLine2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MeanLine2.Location = New System.Drawing.Point(128, 56)
		Me.MeanLine2.Name = "MeanLine2"
		Me.MeanLine2.Size = New System.Drawing.Size(45, 17)
		Me.MeanLine2.Text = "1.00"
		Me.MeanLine2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MeanLine3_Bar
		'
		Me.MeanLine3_Bar.Location = New System.Drawing.Point(8, 88)
		Me.MeanLine3_Bar.LargeChange = 10
		Me.MeanLine3_Bar.Maximum = 109
		Me.MeanLine3_Bar.Name = "MeanLine3_Bar"
		Me.MeanLine3_Bar.Size = New System.Drawing.Size(113, 17)
		'
		'MeanLine3
		'
		Me.MeanLine3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MeanLine3.Location = New System.Drawing.Point(128, 88)
		Me.MeanLine3.Name = "MeanLine3"
		Me.MeanLine3.Size = New System.Drawing.Size(45, 17)
		Me.MeanLine3.Text = "1.00"
		Me.MeanLine3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Cancel
		'
		Me.Cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Cancel.Location = New System.Drawing.Point(256, 296)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.Size = New System.Drawing.Size(57, 25)
		Me.Cancel.Text = "Cancel"
		'
		'UpdateCalcs
		'
		Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UpdateCalcs.Location = New System.Drawing.Point(320, 296)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
		Me.UpdateCalcs.Text = "OK"
		'
		'frmMeanLineMod
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(385, 329)
		Me.ControlBox = False
		Me.Controls.Add(Me.Cancel)
		Me.Controls.Add(Me.UpdateCalcs)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Name_Label)
		Me.Controls.Add(Me.MainMenu1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MainMenuStrip = Me.MainMenu1
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMeanLineMod"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Mean Line Modification"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Name_Label As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents FourDigit As System.Windows.Forms.RadioButton
	Public WithEvents SixDigit As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents MaxMean_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MaxMean As System.Windows.Forms.Label
	Public WithEvents MaxMeanPos_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MaxMeanPosition As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Design_Lift1_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift1 As System.Windows.Forms.Label
	Public WithEvents Design_Lift2_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift2 As System.Windows.Forms.Label
	Public WithEvents Design_Lift3_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents Design_Lift3 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents MeanLine1_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine1 As System.Windows.Forms.Label
	Public WithEvents MeanLine2_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine2 As System.Windows.Forms.Label
	Public WithEvents MeanLine3_Bar As System.Windows.Forms.HScrollBar
	Public WithEvents MeanLine3 As System.Windows.Forms.Label
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
End Class
