Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

''' <summary>File > Save, File > Print and the graph window's Print, in a copy that the licence check has let save and print.</summary>
<Collection("Program")>
Public Class SaveAndPrintTests

	' A trial copy turned full as the licence check does it, with NACA 2412 made through its dialog.
	Private Shared Sub StartRegisteredWithNaca2412()
		Driver.Start()
		Driver.Start(NewFolder:=False)
		Driver.Run(Sub()
			FullRegistrationFlag = True
			Driver.MainForm.SetRegistrationFlags()
			NACA_MaxMean = 2
			NACA_MaxMeanPosition = 40
		End Sub)
		Driver.OnForm("frmNACAGenerate4", Sub(f) CType(f, frmNACAGenerate4).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
	End Sub

	' Runs a File > Save item and answers its file dialog with Name in the test's folder.
	Private Shared Function SaveThrough(ByVal Item As String, ByVal Name As String) As String
		Driver.OnFileDialog(Path.GetFullPath(Name))
		Driver.Run(Sub() CType(CallByName(Driver.MainForm, Item, CallType.Get), ToolStripMenuItem).PerformClick())
		Return File.ReadAllText(Name)
	End Function

	' Pixels of a picture that are not white.
	Private Shared Function Drawn(ByVal Picture As Bitmap) As Integer
		Dim Count As Integer
		For Y = 0 To Picture.Height - 1 Step 2
			For X = 0 To Picture.Width - 1 Step 2
				If Picture.GetPixel(X, Y).ToArgb() <> Color.White.ToArgb() Then Count = Count + 1
			Next
		Next
		Return Count
	End Function

	<Fact>
	Public Sub SaveWritesCoordinatesDxfResultsAndTwoImages()
		StartRegisteredWithNaca2412()
		Dim N = Foil_Data_Count(0)
		Dim X = Enumerable.Range(1, N).Select(Function(I) Air_Foil_Data_X(I, 0) / Chord(0) + 0.5).ToArray()
		Dim Y = Enumerable.Range(1, N).Select(Function(I) Air_Foil_Data_Y(I, 0) / Chord(0)).ToArray()
		Dim Rows = Enumerable.Range(0, N).Select(Function(I) String.Format("{0,12}{1,12}", FormatNumber(X(I), 7), FormatNumber(Y(I), 7))).ToList()
		SaveThrough("mnuAirfoilSaveBottomFirst", "bottom.dat")
		Assert.Equal({"NACA 2412"}.Concat(Rows), File.ReadAllLines("bottom.dat"))
		SaveThrough("mnuAirfoilSaveTopFirst", "top.dat")
		Assert.Equal({"NACA 2412"}.Concat(Enumerable.Reverse(Rows)), File.ReadAllLines("top.dat"))

		' Each DXF form writes a point as an entity's coordinates: a vertex each, or a line between two.
		Dim Dxf As New List(Of String())
		Driver.OnForm("frmDXFSave", Sub(f)
			Dim D = CType(f, frmDXFSave)
			For Each Shape In {D.AcDb2dPolyLineFormat, D.LineFormat}
				Shape.Checked = True
				Driver.OnFileDialog(Path.GetFullPath(Shape.Name & ".dxf"))
				D.AirfoilSaveDXF.PerformClick()
				Dxf.Add(File.ReadAllLines(Shape.Name & ".dxf").Select(Function(L) L.Trim()).ToArray())
			Next
			D.Close()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuAirfoilSaveDXF.PerformClick())
		Assert.Equal(N, Dxf(0).Count(Function(L) L = "VERTEX"))
		Assert.Equal(N - 1, Dxf(1).Count(Function(L) L = "LINE"))
		Assert.Equal(FormatNumber(X(0), 7), Dxf(1)(Array.IndexOf(Dxf(1), "10") + 1))
		Assert.Equal(FormatNumber(Y(N - 1), 7), Dxf(1)(Array.LastIndexOf(Dxf(1), "21") + 1))

		Dim Coefficients = SaveThrough("mnuFileSaveCoefficients", "coefficients.txt")
		Dim Surface = SaveThrough("mnuFileSaveSurface", "surface.txt")
		' A row of each angle with its lift, and the lifts again over the surface table's rows, a row a point.
		For I = 0 To Num_Alpha
			Assert.Matches("(?m)^ *" & Regex.Escape(FormatNumber(Alpha(I, 0) / Degree, 2) & " ") & " *" & Regex.Escape(FormatNumber(Lift_Coef(I, 0), 3) & " "), Coefficients)
		Next
		Assert.Matches("Lift Coefficient: +" & String.Join(" +", Enumerable.Range(0, Num_Alpha + 1).Select(Function(I) Regex.Escape(FormatNumber(Lift_Coef(I, 0), 3)))) & " ", Surface)
		Assert.Equal(N, Regex.Matches(Surface, "(?m)^[01]\.\d{4} +-?0\.\d{4} ").Count)

		' Saved twice, the picture that is shown is written each time. Each is taken away once read:
		' Mono's file dialog makes thumbnails of the pictures in its folder on a thread of its own,
		' and closing it while that thread waits on the window can hang or break the next save.
		For Each Name In {"one.jpg", "two.jpg"}
			SaveThrough("mnuSaveImage", Name)
			Using Picture As New Bitmap(Name)
				Assert.Equal(Driver.Read(Function() Driver.MainForm.Big_Picture.Width - 10), Picture.Width)
				Assert.True(Drawn(Picture) > 500)
			End Using
			File.Delete(Name)
		Next

		' The mixed file, opened back, gives the points that were saved.
		SaveThrough("mnuAirfoilSaveMixed", "mixed.dat")
		Driver.OnFileDialog(Path.GetFullPath("mixed.dat"), "frmInput", Sub(F) CType(F, frmInput).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuFileOpen.PerformClick())
		Assert.Equal(N, Foil_Data_Count(0))
		For I = 1 To N
			Assert.InRange(Air_Foil_Data_X(I, 0) / Chord(0) + 0.5 - X(I - 1), -0.000001, 0.000001)
			Assert.InRange(Air_Foil_Data_Y(I, 0) / Chord(0) - Y(I - 1), -0.000001, 0.000001)
		Next
	End Sub

	<Fact>
	Public Sub PrintDrawsTheShownSectionAndTheGraphOnThePage()
		StartRegisteredWithNaca2412()
		' No printer is needed: in the print dialog, the document's page is drawn on a 100 dpi
		' landscape letter picture through the handler that the Print item joined to it.
		Dim Page As New Bitmap(1100, 850)
		Page.SetResolution(100, 100)
		Dim Dialog As PrintDialog = Driver.MainForm.PrintDialog1
		Dim DrawPage As Action(Of Form) = Sub(f)
			Using G = Graphics.FromImage(Page)
				G.Clear(Color.White)
				Dim Raise = GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
				Raise.Invoke(Dialog.Document, {New Printing.PrintPageEventArgs(G, New Rectangle(100, 100, 900, 650), New Rectangle(0, 0, 1100, 850), Nothing)})
			End Using
			f.DialogResult = DialogResult.Cancel
		End Sub
		Driver.OnForm("DialogForm", DrawPage)
		Driver.Run(Sub() Driver.MainForm.mnuPrint.PerformClick())
		Assert.True(Drawn(Page) > 500)

		' The graph window of View > Alpha Plot prints its graph the same way.
		Driver.OnForm("frmDisplay", Sub(f)
			Dialog = CType(f, frmDisplay).PrintDialog1
			Driver.OnForm("DialogForm", DrawPage)
			CType(f, frmDisplay).mnuPrint.PerformClick()
			f.Close()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuGraphVsAlpha.PerformClick())
		Assert.DoesNotContain(Driver.Messages, Function(M) M.Contains("Error number"))
		Assert.True(Drawn(Page) > 500)
	End Sub
End Class
