''' <summary>
''' An empty form class that adds nothing to the inherited Form.
''' </summary>
Friend Class frmResultsSpecific
	Inherits System.Windows.Forms.Form
	
End Class
