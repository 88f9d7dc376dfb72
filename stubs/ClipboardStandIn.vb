' Stand-in for the image part of My.Computer.Clipboard. Under Mono an image put on the clipboard
' comes back as Nothing, and the program draws every picture by putting a bitmap there and reading
' it back. This keeps a copy of the image in the process and hands out a new copy on each read, as
' a real clipboard does; text still goes to the real clipboard.
Option Strict Off
Option Explicit On

Namespace My

	Partial Friend Class MyComputer
		Private ReadOnly ClipboardInProcess As New ClipboardStandIn

		Public Shadows ReadOnly Property Clipboard As ClipboardStandIn
			Get
				Return ClipboardInProcess
			End Get
		End Property
	End Class

	Friend Class ClipboardStandIn
		Private Image As System.Drawing.Image

		Public Sub SetImage(ByVal NewImage As System.Drawing.Image)
			Image = CType(NewImage.Clone(), System.Drawing.Image)
		End Sub

		Public Function GetImage() As System.Drawing.Image
			If Image Is Nothing Then Return Nothing
			Return CType(Image.Clone(), System.Drawing.Image)
		End Function

		Public Sub Clear()
			Image = Nothing
			Try
				System.Windows.Forms.Clipboard.Clear()
			Catch
			End Try
		End Sub

		Public Sub SetText(ByVal Text As String)
			System.Windows.Forms.Clipboard.SetText(Text)
		End Sub

		Public Function GetText() As String
			Return System.Windows.Forms.Clipboard.GetText()
		End Function
	End Class

End Namespace
