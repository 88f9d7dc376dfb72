Option Strict Off
Option Explicit On

' Placeholder until its own issue writes this dialog: it has no behaviour yet.
Friend Class frmAbout
	Inherits System.Windows.Forms.Form

	Public Sub TechSupportEMail_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
	End Sub
End Class
