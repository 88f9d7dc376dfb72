Option Strict Off
Option Explicit On

' Placeholder until its own issue writes this dialog: it has no behaviour yet.
Friend Class frmMeanLineMod
	Inherits System.Windows.Forms.Form
End Class
