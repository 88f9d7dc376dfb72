''' <summary>
''' Prints the contents of Text1 across as many pages as needed. mnuPrint_Click sets up portrait
''' pages with margins of 100 hundredths of an inch and shows the print dialog. After OK, it copies
''' the text into PrintText. PrintDocument_PrintPage then draws what fits on each page, removes that
''' part from PrintText and asks for another page until nothing remains.
''' </summary>
Friend Class frmResults
	Inherits System.Windows.Forms.Form
	
	Private PrintText As String = ""
	
	
	''' <summary>
	''' Prints the text of Text1 within the page margins, continuing onto further pages
	''' until all of it has been printed.
	''' </summary>
	Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		
		Dim printFont As New System.Drawing.Font("Courier New", Screen_Font_Size)
		Dim solidBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))

		Dim PrintBox As Rectangle
		
		PrintBox = New Rectangle(frmDisplay.Picture1.Left, 0.5 * printFont.GetHeight, frmDisplay.Picture1.Width, printFont.GetHeight)

		Dim fmt As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.LineLimit)
		Dim charsFitted, linesFilled As Integer
		' With LineLimit, only whole lines that fit inside the margins are counted. This makes
		' charsFitted the exact point where the next page resumes, so a partly clipped last line
		' is not dropped.
		e.Graphics.MeasureString(PrintText, printFont, e.MarginBounds.Size, fmt, charsFitted, linesFilled)
		e.Graphics.DrawString(PrintText, printFont, solidBrush, e.MarginBounds, fmt)
		PrintText = PrintText.Substring(charsFitted)
		e.HasMorePages = PrintText.Length > 0
		fmt.Dispose()
		printFont.Dispose()
		solidBrush.Dispose()
		Exit Sub

	End Sub
	
	Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
		
		Dim MyMargins As Printing.Margins
		
		Try
			Dim pd As Printing.PrintDocument = New Printing.PrintDocument
			
			AddHandler pd.PrintPage, AddressOf PrintDocument_PrintPage
			pd.DefaultPageSettings.Landscape = False
			MyMargins = New Printing.Margins(100, 100, 100, 100)
			pd.DefaultPageSettings.Margins = MyMargins
			
			PrintDialog1.Document = pd
			Dim result As DialogResult = PrintDialog1.ShowDialog()
			If result = Windows.Forms.DialogResult.OK Then
				' The buffer is filled only after OK, so each print starts from the full text and
				' a cancelled dialog prints nothing.
				PrintText = Text1.Text
				pd.Print()
			End If
			
		Catch ex As System.Exception
			MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuPrint_Click subroutine." & vbCrLf & "Please report all errors to support@company.example")
		End Try

	End Sub
	
	Private Sub frmResults_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		If Not Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
		End If
	End Sub
End Class
