<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRegisterC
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
	Public WithEvents NewLicenseName As System.Windows.Forms.TextBox
	Public WithEvents EMailRegistration As System.Windows.Forms.Button
	Public WithEvents lblPendingType As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblLicenseType As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblLicensedUser As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegisterC))
    Me.CancelRegistration = New System.Windows.Forms.Button()
    Me.NewLicenseName = New System.Windows.Forms.TextBox()
    Me.EMailRegistration = New System.Windows.Forms.Button()
    Me.lblPendingType = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.lblLicenseType = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.lblLicensedUser = New System.Windows.Forms.Label()
    Me.EMailAddress = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'CancelRegistration
    '
    Me.CancelRegistration.BackColor = System.Drawing.SystemColors.Control
    Me.CancelRegistration.Cursor = System.Windows.Forms.Cursors.Default
    Me.CancelRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CancelRegistration.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CancelRegistration.Location = New System.Drawing.Point(77, 217)
    Me.CancelRegistration.Name = "CancelRegistration"
    Me.CancelRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CancelRegistration.Size = New System.Drawing.Size(97, 25)
    Me.CancelRegistration.TabIndex = 3
    Me.CancelRegistration.Text = "Cancel"
    Me.CancelRegistration.UseVisualStyleBackColor = False
    '
    'NewLicenseName
    '
    Me.NewLicenseName.AcceptsReturn = True
    Me.NewLicenseName.BackColor = System.Drawing.SystemColors.Window
    Me.NewLicenseName.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.NewLicenseName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.NewLicenseName.ForeColor = System.Drawing.SystemColors.WindowText
    Me.NewLicenseName.Location = New System.Drawing.Point(117, 147)
    Me.NewLicenseName.MaxLength = 0
    Me.NewLicenseName.Name = "NewLicenseName"
    Me.NewLicenseName.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.NewLicenseName.Size = New System.Drawing.Size(233, 22)
    Me.NewLicenseName.TabIndex = 1
    '
    'EMailRegistration
    '
    Me.EMailRegistration.BackColor = System.Drawing.SystemColors.Control
    Me.EMailRegistration.Cursor = System.Windows.Forms.Cursors.Default
    Me.EMailRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.EMailRegistration.ForeColor = System.Drawing.SystemColors.ControlText
    Me.EMailRegistration.Location = New System.Drawing.Point(181, 217)
    Me.EMailRegistration.Name = "EMailRegistration"
    Me.EMailRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.EMailRegistration.Size = New System.Drawing.Size(97, 25)
    Me.EMailRegistration.TabIndex = 4
    Me.EMailRegistration.Text = "Continue"
    Me.EMailRegistration.UseVisualStyleBackColor = False
    '
    'lblPendingType
    '
    Me.lblPendingType.BackColor = System.Drawing.SystemColors.Control
    Me.lblPendingType.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblPendingType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPendingType.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblPendingType.Location = New System.Drawing.Point(103, 68)
    Me.lblPendingType.Name = "lblPendingType"
    Me.lblPendingType.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblPendingType.Size = New System.Drawing.Size(230, 17)
    Me.lblPendingType.TabIndex = 10
    Me.lblPendingType.Text = "pending type"
    '
    'Label8
    '
    Me.Label8.BackColor = System.Drawing.SystemColors.Control
    Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label8.Location = New System.Drawing.Point(-1, 68)
    Me.Label8.Name = "Label8"
    Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label8.Size = New System.Drawing.Size(104, 17)
    Me.Label8.TabIndex = 9
    Me.Label8.Text = "Pending Type: "
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.SystemColors.Control
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(16, 8)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(273, 25)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "Your Current License Information is:"
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(8, 8)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(201, 25)
    Me.Label1.TabIndex = 7
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.SystemColors.Control
    Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label6.Location = New System.Drawing.Point(0, 149)
    Me.Label6.Name = "Label6"
    Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label6.Size = New System.Drawing.Size(112, 17)
    Me.Label6.TabIndex = 6
    Me.Label6.Text = "Licensee Name:"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomRight
    '
    'lblLicenseType
    '
    Me.lblLicenseType.BackColor = System.Drawing.SystemColors.Control
    Me.lblLicenseType.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblLicenseType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblLicenseType.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblLicenseType.Location = New System.Drawing.Point(103, 50)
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
    Me.Label5.Location = New System.Drawing.Point(6, 50)
    Me.Label5.Name = "Label5"
    Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label5.Size = New System.Drawing.Size(94, 17)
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
    Me.Label2.Location = New System.Drawing.Point(19, 32)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(81, 17)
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
    Me.lblLicensedUser.Location = New System.Drawing.Point(103, 32)
    Me.lblLicensedUser.Name = "lblLicensedUser"
    Me.lblLicensedUser.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblLicensedUser.Size = New System.Drawing.Size(236, 17)
    Me.lblLicensedUser.TabIndex = 0
    Me.lblLicensedUser.Text = "Unregistered Demonstration Copy"
    '
    'EMailAddress
    '
    Me.EMailAddress.AcceptsReturn = True
    Me.EMailAddress.BackColor = System.Drawing.SystemColors.Window
    Me.EMailAddress.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.EMailAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.EMailAddress.ForeColor = System.Drawing.SystemColors.WindowText
    Me.EMailAddress.Location = New System.Drawing.Point(117, 180)
    Me.EMailAddress.MaxLength = 0
    Me.EMailAddress.Name = "EMailAddress"
    Me.EMailAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.EMailAddress.Size = New System.Drawing.Size(233, 22)
    Me.EMailAddress.TabIndex = 2
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.SystemColors.Control
    Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label4.Location = New System.Drawing.Point(4, 180)
    Me.Label4.Name = "Label4"
    Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label4.Size = New System.Drawing.Size(107, 17)
    Me.Label4.TabIndex = 17
    Me.Label4.Text = "Licensee E-mail:"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomRight
    '
    'Label7
    '
    Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(6, 93)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(341, 56)
    Me.Label7.TabIndex = 18
    Me.Label7.Text = "Enter your name and e-mail address.  Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Continue" & _
    " to send the registration information " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to r" & _
    "egistration.example"
    '
    'frmRegisterC
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(362, 245)
    Me.ControlBox = False
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.EMailAddress)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.CancelRegistration)
    Me.Controls.Add(Me.NewLicenseName)
    Me.Controls.Add(Me.EMailRegistration)
    Me.Controls.Add(Me.lblPendingType)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Label6)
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
    Me.Name = "frmRegisterC"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "AeroFoil"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Public WithEvents EMailAddress As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
#End Region 
End Class
