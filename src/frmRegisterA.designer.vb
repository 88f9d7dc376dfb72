<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRegisterA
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
	Public WithEvents CancelRegistration As System.Windows.Forms.Button
	Public WithEvents ContinueRegistration As System.Windows.Forms.Button
	Public WithEvents TypeDescription As System.Windows.Forms.TextBox
	Public WithEvents FullRegistration As System.Windows.Forms.RadioButton
	Public WithEvents LimitedRegistration As System.Windows.Forms.RadioButton
	Public WithEvents StudentRegistration As System.Windows.Forms.RadioButton
	Public WithEvents RegisteredRegistration As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblLicenseType As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblLicensedUser As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegisterA))
		Me.CancelRegistration = New System.Windows.Forms.Button
		Me.ContinueRegistration = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.TypeDescription = New System.Windows.Forms.TextBox
		Me.FullRegistration = New System.Windows.Forms.RadioButton
		Me.LimitedRegistration = New System.Windows.Forms.RadioButton
		Me.StudentRegistration = New System.Windows.Forms.RadioButton
		Me.RegisteredRegistration = New System.Windows.Forms.RadioButton
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblLicenseType = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblLicensedUser = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'CancelRegistration
		'
		Me.CancelRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.CancelRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CancelRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelRegistration.Location = New System.Drawing.Point(80, 256)
		Me.CancelRegistration.Name = "CancelRegistration"
		Me.CancelRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelRegistration.Size = New System.Drawing.Size(97, 25)
		Me.CancelRegistration.TabIndex = 11
		Me.CancelRegistration.Text = "Cancel"
		Me.CancelRegistration.UseVisualStyleBackColor = False
		'
		'ContinueRegistration
		'
		Me.ContinueRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.ContinueRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.ContinueRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ContinueRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ContinueRegistration.Location = New System.Drawing.Point(184, 256)
		Me.ContinueRegistration.Name = "ContinueRegistration"
		Me.ContinueRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ContinueRegistration.Size = New System.Drawing.Size(97, 25)
		Me.ContinueRegistration.TabIndex = 10
		Me.ContinueRegistration.Text = "Continue"
		Me.ContinueRegistration.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.TypeDescription)
		Me.Frame1.Controls.Add(Me.FullRegistration)
		Me.Frame1.Controls.Add(Me.LimitedRegistration)
		Me.Frame1.Controls.Add(Me.StudentRegistration)
		Me.Frame1.Controls.Add(Me.RegisteredRegistration)
		Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 112)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(345, 137)
		Me.Frame1.TabIndex = 4
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "License Type"
		'
		'TypeDescription
		'
		Me.TypeDescription.AcceptsReturn = True
		Me.TypeDescription.BackColor = System.Drawing.SystemColors.Window
		Me.TypeDescription.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TypeDescription.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TypeDescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TypeDescription.Location = New System.Drawing.Point(91, 24)
		Me.TypeDescription.MaxLength = 0
		Me.TypeDescription.Multiline = True
		Me.TypeDescription.Name = "TypeDescription"
		Me.TypeDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TypeDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TypeDescription.Size = New System.Drawing.Size(238, 97)
		Me.TypeDescription.TabIndex = 9
		Me.TypeDescription.TabStop = False
		'
		'FullRegistration
		'
		Me.FullRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.FullRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.FullRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FullRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FullRegistration.Location = New System.Drawing.Point(8, 97)
		Me.FullRegistration.Name = "FullRegistration"
		Me.FullRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FullRegistration.Size = New System.Drawing.Size(84, 17)
		Me.FullRegistration.TabIndex = 8
		Me.FullRegistration.TabStop = True
		Me.FullRegistration.Text = "Full"
		Me.FullRegistration.UseVisualStyleBackColor = False
		'
		'LimitedRegistration
		'
		Me.LimitedRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.LimitedRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.LimitedRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LimitedRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LimitedRegistration.Location = New System.Drawing.Point(8, 51)
		Me.LimitedRegistration.Name = "LimitedRegistration"
		Me.LimitedRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LimitedRegistration.Size = New System.Drawing.Size(84, 17)
		Me.LimitedRegistration.TabIndex = 7
		Me.LimitedRegistration.TabStop = True
		Me.LimitedRegistration.Text = "Limited"
		Me.LimitedRegistration.UseVisualStyleBackColor = False
		'
		'StudentRegistration
		'
		Me.StudentRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.StudentRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.StudentRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StudentRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.StudentRegistration.Location = New System.Drawing.Point(8, 74)
		Me.StudentRegistration.Name = "StudentRegistration"
		Me.StudentRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StudentRegistration.Size = New System.Drawing.Size(84, 17)
		Me.StudentRegistration.TabIndex = 6
		Me.StudentRegistration.TabStop = True
		Me.StudentRegistration.Text = "Student"
		Me.StudentRegistration.UseVisualStyleBackColor = False
		'
		'RegisteredRegistration
		'
		Me.RegisteredRegistration.BackColor = System.Drawing.SystemColors.Control
		Me.RegisteredRegistration.Checked = True
		Me.RegisteredRegistration.Cursor = System.Windows.Forms.Cursors.Default
		Me.RegisteredRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RegisteredRegistration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RegisteredRegistration.Location = New System.Drawing.Point(8, 28)
		Me.RegisteredRegistration.Name = "RegisteredRegistration"
		Me.RegisteredRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RegisteredRegistration.Size = New System.Drawing.Size(84, 17)
		Me.RegisteredRegistration.TabIndex = 5
		Me.RegisteredRegistration.TabStop = True
		Me.RegisteredRegistration.Text = "Registered"
		Me.RegisteredRegistration.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 88)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(345, 25)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Please select your new type of license"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(273, 25)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Your Current License Information is:"
		'
		'lblLicenseType
		'
		Me.lblLicenseType.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicenseType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicenseType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLicenseType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLicenseType.Location = New System.Drawing.Point(104, 48)
		Me.lblLicenseType.Name = "lblLicenseType"
		Me.lblLicenseType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicenseType.Size = New System.Drawing.Size(236, 17)
		Me.lblLicenseType.TabIndex = 3
		Me.lblLicenseType.Text = "License Type"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(0, 48)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(100, 17)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "License Type:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(84, 17)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Licensed to:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblLicensedUser
		'
		Me.lblLicensedUser.BackColor = System.Drawing.SystemColors.Control
		Me.lblLicensedUser.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLicensedUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLicensedUser.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLicensedUser.Location = New System.Drawing.Point(104, 32)
		Me.lblLicensedUser.Name = "lblLicensedUser"
		Me.lblLicensedUser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLicensedUser.Size = New System.Drawing.Size(236, 17)
		Me.lblLicensedUser.TabIndex = 0
		Me.lblLicensedUser.Text = "Unregistered Demonstration Copy"
		'
		'frmRegisterA
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(362, 288)
		Me.ControlBox = False
		Me.Controls.Add(Me.CancelRegistration)
		Me.Controls.Add(Me.ContinueRegistration)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblLicenseType)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblLicensedUser)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(156, 129)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmRegisterA"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "AeroFoil"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
