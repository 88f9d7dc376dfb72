Option Strict Off
Option Explicit On

''' <summary>The File jobs on small files written here: a NACA 0012 of 61 points in each format.</summary>
<Collection("Program")>
Public Class FileTests
	Implements IDisposable

	' Under Mono a form left to the finalizer can throw as the test process ends: the file dialog's
	' window (owned by frmInput) and frmInput are disposed on the UI thread after each test.
	Public Sub Dispose() Implements IDisposable.Dispose
		Driver.Run(Sub()
			Dim Input = Global.Project1.My.MyProject.Forms.frmInput
			Dim Window = GetType(CommonDialog).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(F) GetType(Form).IsAssignableFrom(F.FieldType))
			CType(Window.GetValue(Input.CommonDialog1Open), Form).Dispose()
			Global.Project1.My.MyProject.Forms.frmInput = Nothing
		End Sub)
	End Sub
	' The section from the trailing edge over the upper surface round to the trailing edge, x/c and y/c.
	Private Shared Function Naca0012() As List(Of PointF)
		Dim Upper As New List(Of PointF)
		For I = 0 To 30
			Dim X = Math.Round(0.5 * (1 - Math.Cos(Math.PI * I / 30)), 6)
			Upper.Add(New PointF(X, Math.Round(0.6 * (0.2969 * Math.Sqrt(X) - 0.126 * X - 0.3516 * X ^ 2 + 0.2843 * X ^ 3 - 0.1036 * X ^ 4), 6)))
		Next
		Dim Points = Enumerable.Reverse(Upper).ToList()
		Points.AddRange(Upper.Skip(1).Select(Function(P) New PointF(P.X, -P.Y)))
		Return Points
	End Function

	Private Shared Function Lines(ByVal Points As IEnumerable(Of PointF), ByVal Format As String) As IEnumerable(Of String)
		Return Points.Select(Function(P) String.Format(Globalization.CultureInfo.InvariantCulture, Format, P.X, P.Y))
	End Function

	' A fresh trial copy: the first start writes the licence file, the second runs as a trial.
	Private Shared Sub StartTrial()
		Driver.Start()
		Driver.Start(NewFolder:=False)
	End Sub

	' Opens a file through a menu item and its file dialog; Work runs on frmInput once the file is read.
	Private Shared Sub OpenThrough(ByVal Menu As Func(Of ToolStripMenuItem), ByVal FileName As String, ByVal Work As Action(Of frmInput))
		Driver.OnFileDialog(Path.GetFullPath(FileName), "frmInput", Sub(F) Work(CType(F, frmInput)))
		Driver.Run(Sub() Menu().PerformClick())
	End Sub

	Private Shared Sub OpenPlain()
		File.WriteAllLines("naca0012.dat", {"NACA 0012"}.Concat(Lines(Naca0012(), "{0:F6} {1:F6}")))
		OpenThrough(Function() Driver.MainForm.mnuFileOpen, "naca0012.dat", Sub(F) F.UpdateCalcs.PerformClick())
	End Sub

	' The stored section, as x/c, y/c from point 1.
	Private Shared Function Section() As List(Of PointF)
		Return Enumerable.Range(1, Foil_Data_Count(Airfoil)).Select(Function(I) New PointF(Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) + 0.5, Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil))).ToList()
	End Function

	' Point 1 is the trailing edge, then the lower surface forward: the file's order reversed.
	Private Shared Sub AssertIsNaca0012(ByVal Tolerance As Double)
		Dim Expected = Enumerable.Reverse(Naca0012()).ToList()
		Dim Actual = Section()
		Assert.Equal(61, Actual.Count)
		For I = 0 To 60
			Assert.InRange(Actual(I).X - Expected(I).X, -Tolerance, Tolerance)
			Assert.InRange(Actual(I).Y - Expected(I).Y, -Tolerance, Tolerance)
		Next
	End Sub

	<Fact>
	Public Sub OpenPlainDatAnalysesTheSection()
		StartTrial()
		OpenPlain()
		AssertIsNaca0012(0.000001)
		Assert.Equal("Airfoil 1 - NACA 0012", Driver.Read(Function() Driver.MainForm.mnuAirfoil_1.Text))
		' The dialog's "/" path gives the folder that FileNames.txt keeps.
		Assert.Equal(Driver.Folder & "/", Airfoil_Directory)
		' Alpha runs in steps; the lift is interpolated to 0 degrees from the two around it.
		Dim I = Enumerable.Range(0, Num_Alpha).First(Function(K) Alpha(K + 1, Airfoil) > 0)
		Dim Slope = (Lift_Coef(I + 1, Airfoil) - Lift_Coef(I, Airfoil)) / ((Alpha(I + 1, Airfoil) - Alpha(I, Airfoil)) / Degree)
		Assert.InRange(Lift_Coef(I, Airfoil) - Slope * Alpha(I, Airfoil) / Degree, -0.01, 0.01)
		Assert.InRange(Slope, 0.095, 0.125)
	End Sub

	<Fact>
	Public Sub MixedFormatGivesTheSamePoints()
		StartTrial()
		Dim Upper = Naca0012().Skip(30).Select(Function(P) New PointF(P.X, -P.Y))
		Dim Lower = Naca0012().Skip(30)
		File.WriteAllLines("mixed.dat", {"NACA 0012", "31. 31.", ""}.Concat(Lines(Upper, "{0:F6} {1:F6}")).Concat({""}).Concat(Lines(Lower, "{0:F6} {1:F6}")))
		OpenThrough(Function() Driver.MainForm.mnuFileOpen, "mixed.dat", Sub(F) F.UpdateCalcs.PerformClick())
		AssertIsNaca0012(0.000001)
	End Sub

	<Fact>
	Public Sub TextInLineTwoIsRefused()
		StartTrial()
		' A section opened over another, then closed, must not come back with the refused file's Cancel.
		OpenPlain()
		OpenPlain()
		Driver.Run(Sub() Driver.MainForm.mnuResetAll.PerformClick())
		File.WriteAllLines("text.dat", {"NACA 0012", "x y", "1.0 0.0"})
		Dim Rows As Integer
		OpenThrough(Function() Driver.MainForm.mnuFileOpen, "text.dat", Sub(F)
			Rows = Foil_Data_Count(Airfoil)
			F.Cancel.PerformClick()
		End Sub)
		Assert.Contains(Driver.Messages, Function(M) M.StartsWith("There is non-numeric data in line 2"))
		Assert.Equal(0, Rows)
		Assert.Equal(0, Foil_Data_Count(Airfoil))
	End Sub

	<Fact>
	Public Sub DxfPolylineAndLinesEachLoad()
		StartTrial()
		Dim P = Naca0012().Select(Function(Q) New PointF(10 * Q.X, 10 * Q.Y)).ToList()
		Dim Pair = Function(C As Integer, V As String) C & vbLf & V & vbLf
		Dim Head = Pair(0, "SECTION") & Pair(2, "ENTITIES"), Tail = Pair(0, "ENDSEC") & Pair(0, "EOF")
		Dim Poly = Head & Pair(0, "POLYLINE") & Pair(8, "0") & Pair(100, "AcDb2dPolyline") & Pair(66, "1") &
			String.Concat(Lines(P, "0" & vbLf & "VERTEX" & vbLf & "8" & vbLf & "0" & vbLf & "10" & vbLf & "{0:F5}" & vbLf & "20" & vbLf & "{1:F5}" & vbLf)) & Pair(0, "SEQEND") & Tail
		Dim Segments = String.Concat(Enumerable.Range(0, 60).Select(Function(I) Pair(0, "LINE") & Pair(100, "AcDbEntity") & Pair(100, "AcDbLine") &
			String.Concat(Lines({P(I)}, "10" & vbLf & "{0:F5}" & vbLf & "20" & vbLf & "{1:F5}" & vbLf)) & String.Concat(Lines({P(I + 1)}, "11" & vbLf & "{0:F5}" & vbLf & "21" & vbLf & "{1:F5}" & vbLf))))
		' The last shape's line entities run to the end of the file with no end-of-section marker.
		For Each Shape In {Poly, Head & Segments & Tail, Head & Pair(0, "CIRCLE") & Pair(40, "1.0") & Tail, Head & Segments}
			File.WriteAllText("section.dxf", Shape)
			Foil_Data_Count(Airfoil) = 0
			Driver.Messages.Clear()
			OpenThrough(Function() Driver.MainForm.mnuFileOpenDXF, "section.dxf", Sub(F)
				F.Airfoil_Name.Text = "NACA 0012 drawn"
				F.UpdateCalcs.PerformClick()
			End Sub)
			If Shape.Contains("CIRCLE") Then
				Assert.Contains(Driver.Messages, Function(M) M.Contains("no supported drawing entity was found"))
				Assert.Equal(0, Foil_Data_Count(Airfoil))
			ElseIf Not Shape.EndsWith(Tail) Then
				Assert.Contains(Driver.Messages, Function(M) M.StartsWith("It is not possible to process the file."))
				Assert.Equal(0, Foil_Data_Count(Airfoil))
			Else
				Assert.Contains("Is this the correct airfoil?", Driver.Messages)
				AssertIsNaca0012(0.00001)
			End If
		Next
	End Sub

	<Fact>
	Public Sub XyzFileLoadsAndItsGridEdits()
		StartTrial()
		' Twice the size, moved, and lifted off the x-y plane: the import brings it back to unit chord.
		File.WriteAllLines("section.xyz", Lines(Naca0012().Select(Function(P) New PointF(2 * P.X + 1, 2 * P.Y)), "{0:F6} {1:F6} 0.5"))
		Dim Counts As New List(Of Integer)
		OpenThrough(Function() Driver.MainForm.mnuFileOpenXYZ, "section.xyz", Sub(F)
			F.DataGridView1.CurrentCell = F.DataGridView1(0, 5)
			F.DeleteLine.PerformClick()
			Counts.Add(Foil_Data_Count(Airfoil))
			F.AddLine.PerformClick()
			Counts.Add(Foil_Data_Count(Airfoil))
			Counts.Add(F.DataGridView1.RowCount)
			F.Airfoil_Name.Text = "NACA 0012 xyz"
			F.UpdateCalcs.PerformClick()
		End Sub)
		Assert.Equal({60, 61, 61}, Counts)
		Assert.Equal(New PointF(0, 0), Section()(5))
		Assert.Equal("NACA 0012 xyz", Header(Airfoil))
		Assert.True(Lift_Coef(Num_Alpha, Airfoil) > 1)
		OpenThrough(Function() Driver.MainForm.mnuFileOpenXYZ, "section.xyz", Sub(F)
			F.DeleteAll.PerformClick()
			Counts.Add(Foil_Data_Count(Airfoil))
			F.Cancel.PerformClick()
		End Sub)
		Assert.Equal(0, Counts(3))
		Assert.Equal(61, Foil_Data_Count(Airfoil))
	End Sub

	<Fact>
	Public Sub EditedYChangesTheSection()
		StartTrial()
		OpenPlain()
		Dim Edit = Sub(Finish As Func(Of frmInput, Button))
			Driver.OnForm("frmInput", Sub(F)
				Dim G = CType(F, frmInput).DataGridView1
				Assert.Equal("-0.006112", G(1, 4).Value)
				G.CurrentCell = G(1, 4)
				G.BeginEdit(True)
				G.EditingControl.Text = "-0.01"
				G.EndEdit()
				Finish(CType(F, frmInput)).PerformClick()
			End Sub)
			Driver.Run(Sub() Driver.MainForm.mnuEditCoordinateData.PerformClick())
		End Sub
		Edit(Function(F) F.Cancel)
		AssertIsNaca0012(0.000001)
		Edit(Function(F) F.UpdateCalcs)
		Assert.Equal(-0.01, Section()(4).Y, 6)
		Assert.Equal(0.006112, Section()(56).Y, 6)
	End Sub

	<Fact>
	Public Sub PointsTypedIntoTheBlankGridAreStored()
		StartTrial()
		OpenPlain()
		' Edit > Coordinate Data, Delete All, then every point typed into the blank grid.
		Driver.OnForm("frmInput", Sub(I)
			Dim G = CType(I, frmInput).DataGridView1
			CType(I, frmInput).DeleteAll.PerformClick()
			Dim Points = Enumerable.Reverse(Naca0012()).ToList()
			For R = 0 To 60
				For C = 0 To 1
					G.CurrentCell = G(C, R)
					G.BeginEdit(True)
					G.EditingControl.Text = (If(C = 0, Points(R).X, Points(R).Y)).ToString("F6")
					G.EndEdit()
				Next
			Next
			CType(I, frmInput).Airfoil_Name.Text = "NACA 0012 typed"
			CType(I, frmInput).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuEditCoordinateData.PerformClick())
		Assert.Equal("NACA 0012 typed", Header(Airfoil))
		AssertIsNaca0012(0.000001)
	End Sub

	<Fact>
	Public Sub CloseAsksAndResets()
		StartTrial()
		OpenPlain()
		Driver.Run(Sub() Driver.MainForm.mnuResetAll.PerformClick())
		Assert.Contains("Do you really want to reset everything?", Driver.Messages)
		Assert.Equal(0, Foil_Data_Count(Airfoil))
		Assert.Equal("Airfoil 1", Driver.Read(Function() Driver.MainForm.mnuAirfoil_1.Text))
		Assert.Null(Driver.Read(Function() Driver.MainForm.Big_Picture.Image))
	End Sub

	' Exit and a Yes to closing the window end the process (End), so here the window's close is
	' answered No, and the folders are written by SaveDirectoryInformation, the routine File > Exit
	' runs before End (FormClosing writes the same three lines).
	<Fact>
	Public Sub ExitKeepsTheFoldersForTheNextStart()
		StartTrial()
		Directory.CreateDirectory("foils")
		File.WriteAllLines("foils/naca0012.dat", {"NACA 0012"}.Concat(Lines(Naca0012(), "{0:F6} {1:F6}")))
		OpenThrough(Function() Driver.MainForm.mnuFileOpen, "foils/naca0012.dat", Sub(F) F.UpdateCalcs.PerformClick())
		File.Delete("C:\AeroFoilData\FileNames.txt")
		Driver.Answer = DialogResult.No
		Try
			Driver.Run(Sub() Driver.MainForm.Close())
		Finally
			Driver.Answer = DialogResult.Yes
		End Try
		Assert.Contains("Do you really want to exit the application?", Driver.Messages)
		Assert.True(Driver.Read(Function() Driver.MainForm.Visible))
		Driver.Run(Sub() Driver.MainForm.SaveDirectoryInformation())
		Assert.Equal({"C:\AeroFoilData\Design", "C:\AeroFoilData\Results", Driver.Folder & "/foils/"}, File.ReadAllLines("C:\AeroFoilData\FileNames.txt"))
		Airfoil_Directory = ""
		Driver.Start(NewFolder:=False)
		Assert.Equal(Driver.Folder & "/foils/", Airfoil_Directory)
		Assert.Equal("C:\AeroFoilData\Design", Design_Directory)
	End Sub
End Class
