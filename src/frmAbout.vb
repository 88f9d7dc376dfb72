Option Strict Off
Option Explicit On

''' <summary>
''' Help > About: the program's version and the licence it holds. Help > Contact Us calls
''' TechSupportEMail_Click on the default instance, which is never shown.
''' </summary>
Friend Class frmAbout
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents TechSupportEMail As System.Windows.Forms.LinkLabel
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
	Public WithEvents lblLicensedUser As System.Windows.Forms.Label
	Public WithEvents lblLicenseType As System.Windows.Forms.Label
	Public WithEvents lblLicenseNumber As System.Windows.Forms.Label
	Public WithEvents lblRegistrationNumber As System.Windows.Forms.Label
	Public WithEvents lblExpiration As System.Windows.Forms.Label

	''' <summary>
	''' Serves as both the link's visible text and the mailto recipient, so changing it updates
	''' both.
	''' </summary>
	Const SupportAddress As String = "support@vendor.example"

	Public Sub New()
		MyBase.New()
		cmdOK = New System.Windows.Forms.Button
		TechSupportEMail = New System.Windows.Forms.LinkLabel
		lblTitle = New System.Windows.Forms.Label
		lblVersion = New System.Windows.Forms.Label
		lblLicensedUser = New System.Windows.Forms.Label
		lblLicenseType = New System.Windows.Forms.Label
		lblLicenseNumber = New System.Windows.Forms.Label
		lblRegistrationNumber = New System.Windows.Forms.Label
		lblExpiration = New System.Windows.Forms.Label
		' Layout is suspended while the controls are sized and placed, then resumed without an
		' immediate layout pass.
		SuspendLayout()
		lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
		lblTitle.Text = "AeroFoil"
		lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
		lblTitle.SetBounds(8, 8, 346, 25)
		lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
		lblVersion.SetBounds(8, 34, 346, 17)
		' Each row is a caption and value pair placed 18 pixels below the previous one; the
		' support link starts a little lower, at 156.
		AddField("Licensed to:", lblLicensedUser, 62)
		AddField("License Type:", lblLicenseType, 80)
		AddField("Serial Number:", lblLicenseNumber, 98)
		AddField("Registration:", lblRegistrationNumber, 116)
		AddField("Expires:", lblExpiration, 134)
		' A LinkLabel is a Label, so AddField can place the support link like any other value.
		AddField("Support:", TechSupportEMail, 156)
		TechSupportEMail.Text = SupportAddress
		cmdOK.Text = "OK"
		cmdOK.SetBounds(132, 188, 97, 25)
		Controls.AddRange(New System.Windows.Forms.Control() {lblTitle, lblVersion, cmdOK})
		AcceptButton = cmdOK
		ClientSize = New System.Drawing.Size(362, 250)
		AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		ControlBox = False
		FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		MaximizeBox = False
		MinimizeBox = False
		Name = "frmAbout"
		ShowInTaskbar = False
		' Manual placement lets the Load handler set the position relative to Form1.
		StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Text = "About AeroFoil"
		ResumeLayout(False)
	End Sub

	''' <summary>
	''' Adds a right-aligned caption at x 8, 104 wide, then the value at x 116, leaving a 4-pixel
	''' gap; the caller owns the value control, and this only sizes it and adds it to Controls.
	''' </summary>
	Private Sub AddField(ByVal Caption As String, ByVal Value As System.Windows.Forms.Label, ByVal Y As Integer)
		Dim Label As New System.Windows.Forms.Label
		Label.Text = Caption
		Label.TextAlign = System.Drawing.ContentAlignment.TopRight
		Label.SetBounds(8, Y, 104, 17)
		Value.SetBounds(116, Y, 238, 17)
		Controls.Add(Label)
		Controls.Add(Value)
	End Sub

	''' <summary>
	''' Reads the licence fields from the shared module each time the form loads, so it shows the
	''' current values. It centres itself over Form1: with Left 100, Width 800 and this form 370
	''' wide, Left becomes 100 + 215 = 315.
	''' </summary>
	Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Top = Form1.Top + 20
		Left = Form1.Left + (Form1.Width - Width) / 2
		lblVersion.Text = "Version " & AeroFoilVersion
		lblLicensedUser.Text = LicensedUser
		lblLicenseType.Text = LicenseType
		lblLicenseNumber.Text = LicenseNumber
		lblRegistrationNumber.Text = RegistrationNumber
		' A fresh demonstration licence has no expiry date yet (0); only trial and student copies expire.
		If (LicenseType = "Unregistered" Or LicenseType = "Student") And LicenseExpirationDate <> 0 Then
			' The expiry is stored as an OLE Automation date number, so it is converted back to a
			' Date and shown in long-date format.
			lblExpiration.Text = Format(Date.FromOADate(LicenseExpirationDate), "D")
		Else
			lblExpiration.Text = ""
		End If
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Opens the user's mail program with a message to technical support carrying the licence.
	''' Help > Contact Us has no error handler, so this one ends quietly on any error.
	''' </summary>
	Public Sub TechSupportEMail_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TechSupportEMail.Click
		Dim Body As String
		' The label sits just before End Sub, so any error here jumps to the end and the sub
		' returns without a message.
		On Error GoTo ErrHandler
		Body = "License Name: " & LicensedUser & vbCrLf & "License Type: " & LicenseType & vbCrLf & "Serial Number: " & LicenseNumber & vbCrLf & "Registration: " & RegistrationNumber & vbCrLf & "Version: " & AeroFoilVersion & vbCrLf
		' Escaping turns the spaces and line breaks into percent codes so the body survives inside
		' the mailto URI. The target contains ":", so ShellExecute opens it as given and ignores
		' the empty folder; its result code is not checked.
		ShellExecute(0, vbNullString, "mailto:" & SupportAddress & "?subject=" & Uri.EscapeDataString("AeroFoil technical support") & "&body=" & Uri.EscapeDataString(Body), vbNullString, vbNullString, 1)
ErrHandler:
	End Sub
End Class
