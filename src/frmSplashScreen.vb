Option Strict Off
Option Explicit On

''' <summary>
''' Shown modally while the program starts. It closes itself after a few seconds, or at a click or
''' a key.
''' </summary>
Friend Class frmSplashScreen
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Tick is raised on the UI thread, so Splash_Close can close the form directly.
	''' </summary>
	Private WithEvents CloseTimer As New Timer
	Private WithEvents Title_Label As New Label
	Private WithEvents Licence_Label As New Label

	Public Sub New()
		MyBase.New()
		FormBorderStyle = FormBorderStyle.FixedSingle
		ControlBox = False
		ShowInTaskbar = False
		StartPosition = FormStartPosition.Manual
		BackColor = Color.White
		ClientSize = New Size(400, 160)
		Title_Label.SetBounds(10, 20, 380, 50)
		Title_Label.Font = New Font("Arial", 16, FontStyle.Bold)
		Title_Label.TextAlign = ContentAlignment.MiddleCenter
		Licence_Label.SetBounds(10, 80, 380, 60)
		Licence_Label.Font = New Font("Arial", 9)
		Licence_Label.TextAlign = ContentAlignment.MiddleCenter
		Controls.Add(Title_Label)
		Controls.Add(Licence_Label)
		' This is 2.5 s, counted from Start in Load rather than from construction.
		CloseTimer.Interval = 2500
	End Sub

	Private Sub frmSplashScreen_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		Title_Label.Text = "Airfoil Design and Analysis" & vbCrLf & "Version " & AeroFoilVersion
		Licence_Label.Text = "Licensed to: " & LicensedUser & vbCrLf & "License Type: " & LicenseType
		' The countdown starts only when the form loads, so a splash that is built but never shown
		' does not close itself.
		CloseTimer.Start()
	End Sub

	''' <summary>
	''' This one handler serves the timer, clicks on the form and on either label, and a key press;
	''' the labels cover most of the form, so their clicks need their own entries.
	''' </summary>
	Private Sub Splash_Close(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CloseTimer.Tick, MyBase.Click, Title_Label.Click, Licence_Label.Click, MyBase.KeyPress
		' Stopping first means no later tick calls Close again on a form that is already closing.
		CloseTimer.Stop()
		Me.Close()
	End Sub

End Class
