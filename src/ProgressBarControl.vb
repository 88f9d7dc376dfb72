Option Strict Off
Option Explicit On

''' <summary>
''' A small window with the bar that counts the angles of attack during a solve.
''' </summary>
Friend Class ProgressBarControl
	Inherits System.Windows.Forms.Form

	Public ProgressBar As New System.Windows.Forms.ProgressBar

	Public Sub New()
		MyBase.New()
		FormBorderStyle = FormBorderStyle.FixedToolWindow
		ControlBox = False
		ShowInTaskbar = False
		StartPosition = FormStartPosition.Manual
		TopMost = True
		Text = "Calculating"
		ClientSize = New Size(300, 30)
		ProgressBar.SetBounds(5, 5, 290, 20)
		Controls.Add(ProgressBar)
	End Sub

	Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
		Get
			Return True
		End Get
	End Property

End Class
