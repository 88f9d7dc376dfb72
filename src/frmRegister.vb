Option Strict Off
Option Explicit On

''' <summary>
''' Help > Register: first page of the registration wizard. It shows the licence held; Continue
''' goes on to frmRegisterD when a registration is pending, else to frmRegisterA to choose the new
''' type. The next page hides this one in its Load.
''' </summary>
Friend Class frmRegister
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The value labels (lbl*) are filled from the licence globals in Load, while Label1, Label2
	''' and Label5 keep the fixed captions set in New; all are public, so other code can reach them.
	''' </summary>
	Public WithEvents CancelRegistration As System.Windows.Forms.Button
	Public WithEvents ContinueRegistration As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblLicensedUser As System.Windows.Forms.Label
	Public WithEvents lblLicenseType As System.Windows.Forms.Label
	Public WithEvents lblLicenseMessage As System.Windows.Forms.Label

	Public Sub New()
		MyBase.New()
		CancelRegistration = New System.Windows.Forms.Button
		ContinueRegistration = New System.Windows.Forms.Button
		Label1 = New System.Windows.Forms.Label
		Label2 = New System.Windows.Forms.Label
		Label5 = New System.Windows.Forms.Label
		lblLicensedUser = New System.Windows.Forms.Label
		lblLicenseType = New System.Windows.Forms.Label
		lblLicenseMessage = New System.Windows.Forms.Label
		' Layout stays suspended while every bound is set; ResumeLayout(False) then lifts the
		' suspension without forcing an immediate layout pass.
		SuspendLayout()
		Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
		Label1.Text = "Your Current License Information is:"
		Label1.SetBounds(16, 8, 300, 25)
		Label2.Text = "Licensed to:"
		Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Label2.SetBounds(0, 36, 100, 17)
		' Value labels start at x = 104, just right of the 100-wide right-aligned captions, so
		' each caption and value read as one line.
		lblLicensedUser.SetBounds(104, 36, 250, 17)
		Label5.Text = "License Type:"
		Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Label5.SetBounds(0, 54, 100, 17)
		lblLicenseType.SetBounds(104, 54, 250, 17)
		lblLicenseMessage.SetBounds(16, 80, 338, 96)
		CancelRegistration.Text = "Cancel"
		CancelRegistration.SetBounds(80, 184, 97, 25)
		ContinueRegistration.Text = "Continue"
		ContinueRegistration.SetBounds(184, 184, 97, 25)
		Controls.AddRange(New System.Windows.Forms.Control() {Label1, Label2, lblLicensedUser, Label5, lblLicenseType, lblLicenseMessage, CancelRegistration, ContinueRegistration})
		ClientSize = New System.Drawing.Size(362, 246)
		AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		' With no control box, Cancel and Continue are the only ways the user can close the page.
		ControlBox = False
		FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		MaximizeBox = False
		MinimizeBox = False
		Name = "frmRegister"
		ShowInTaskbar = False
		' Manual placement lets the Top and Left set in Load take effect instead of a default
		' position.
		StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Text = "AeroFoil Registration"
		ResumeLayout(False)
	End Sub

	Private Sub frmRegister_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Top = Form1.Top + 20
		' The page sits 20 px below the main window's top and is centred on it; "/" gives a
		' Double, which is rounded to even on assignment: Left 100, Width 801 and a page 378 wide
		' give 100 + 211.5, so 312.
		Left = Form1.Left + (Form1.Width - Width) / 2
		lblLicensedUser.Text = LicensedUser
		lblLicenseType.Text = LicenseType
		' This replaces the text set on the line above, giving "LicenseType (Pending
		' PendingLicenseType)".
		If LicensePending Then lblLicenseType.Text = LicenseType & " (Pending " & PendingLicenseType & ")"
		lblLicenseMessage.Text = LicenseMessage
	End Sub

	Private Sub CancelRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelRegistration.Click
		Me.Close()
	End Sub

	Private Sub ContinueRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContinueRegistration.Click
		' Any error in the steps below jumps to ErrHandler at the end, so the handler ends without
		' a message.
		On Error GoTo ErrHandler
		' This page closes before the next page opens; Refresh then redraws the main window where
		' the page stood.
		Me.Close()
		Form1.Refresh()
		If LicensePending Then
			' ShowDialog blocks until frmRegisterD is closed.
			frmRegisterD.ShowDialog()
		Else
			' frmRegisterA's Load leaves its licence labels at their designer defaults.
			frmRegisterA.lblLicensedUser.Text = LicensedUser
			frmRegisterA.lblLicenseType.Text = LicenseType
			frmRegisterA.ShowDialog()
		End If
' The normal path also falls through this label, which leads straight to End Sub.
ErrHandler:

	End Sub
End Class
