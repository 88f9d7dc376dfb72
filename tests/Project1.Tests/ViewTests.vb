Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

<Collection("Program")>
Public Class ViewTests

	' A fresh start, File > Create > NACA 4 and 5 digit set to 2412, OK, then Options > Viscous.
	Private Shared Sub AnalyseNaca2412()
		Driver.Start()
		Driver.Run(Sub()
			NACA_MaxMean = 2
			NACA_MaxMeanPosition = 40
		End Sub)
		Driver.OnForm("frmNACAGenerate4", Sub(f) CType(f, frmNACAGenerate4).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuViscous.PerformClick())
		Assert.Equal("NACA 2412", Header(0))
	End Sub

	Private Shared Sub Click(ByVal Item As String)
		Driver.Run(Sub() CType(CallByName(Driver.MainForm, Item, CallType.Get), ToolStripMenuItem).PerformClick())
	End Sub

	' Every third pixel of the picture, as text, so two pictures compare as strings.
	Private Shared Function Pixels(ByVal Picture As Image) As String
		Dim B As New Bitmap(Picture)
		Dim Text As New System.Text.StringBuilder
		For Y = 0 To B.Height - 1 Step 3
			For X = 0 To B.Width - 1 Step 3
				Text.Append(B.GetPixel(X, Y).ToArgb()).Append(","c)
			Next
		Next
		Return Text.ToString()
	End Function

	<Fact>
	Public Sub EachMainWindowDisplayLeavesItsOwnPictureInBigPicture()
		AnalyseNaca2412()
		Dim Seen As New Dictionary(Of String, String)
		Dim Blank As String = Nothing
		For Each Item In {"mnuGraphVelocity", "mnuGraphPressure", "mnuGraphPressure2", "mnuGraphBoundary", "mnuGraphGamma"}
			Click(Item)
			Dim Picture As String = Driver.Read(Function() Pixels(Driver.MainForm.Big_Picture.Image))
			If Blank Is Nothing Then Blank = Driver.Read(Function() Pixels(New Bitmap(Driver.MainForm.Big_Picture.Image.Width, Driver.MainForm.Big_Picture.Image.Height)))
			Assert.NotEqual(Blank, Picture)
			Assert.DoesNotContain(Picture, Seen.Values)
			Seen(Item) = Picture
		Next
		Assert.Empty(Driver.Messages.Where(Function(M) M.Contains("Error number")))
	End Sub

	<Fact>
	Public Sub TransitionGraphicsInterpolatesAlongTheSurface()
		AnalyseNaca2412()
		Dim Last As Integer = 2 * Foil_Data_Count(0) - 1
		Dim Vel(Last) As Double
		For K = 1 To Last
			Vel(K) = Velocity(K, 0, 0)
		Next
		Dim X, Y, V As Double
		' Halfway between profile points 10 and 11, and beyond the trailing edge of the upper side.
		TransitionGraphics(0, (Airfoil_Surface(10, 0) + Airfoil_Surface(11, 0)) / 2, X, Y, V, Vel)
		Assert.Equal((Air_Foil_Profile_X(10, 0) + Air_Foil_Profile_X(11, 0)) / 2, X, 9)
		Assert.Equal((Air_Foil_Profile_Y(10, 0) + Air_Foil_Profile_Y(11, 0)) / 2, Y, 9)
		Assert.Equal((Vel(10) + Vel(11)) / 2, V, 9)
		Assert.True(V < 0)
		TransitionGraphics(0, Airfoil_Surface(Last, 0) + 1, X, Y, V, Vel)
		Assert.Equal(Air_Foil_Profile_X(Last, 0), X, 9)
		Assert.Equal(Vel(Last), V, 9)
	End Sub

	' Opens a View window of frmDisplay, keeps its graph, presses the mouse at the fractions (Fx, Fy)
	' of it and returns the readout shown in frmResultsSpecific, the pixel pressed and the box size.
	Private Shared Function OpenGraph(ByVal Item As String, ByVal Fx As Double, ByVal Fy As Double, ByRef Graph As Bitmap, ByRef SaveAllowed As Boolean, ByRef Pressed As Point, ByRef Box As Size) As String
		Dim Readout As String = Nothing
		Dim Shot As Bitmap = Nothing
		Dim Save As Boolean
		Dim At As Point
		Dim Size As Size
		Driver.OnForm("frmDisplay", Sub(f)
			Dim D = CType(f, frmDisplay)
			Size = D.Picture1.Size
			At = New Point(CInt(Fx * Size.Width), CInt(Fy * Size.Height))
			Shot = New Bitmap(Size.Width, Size.Height)
			D.Picture1.DrawToBitmap(Shot, New Rectangle(0, 0, Size.Width, Size.Height))
			Save = D.mnuSaveImage.Enabled
			Dim Raise = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
			Raise.Invoke(D.Picture1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0)})
			Readout = Global.Project1.My.MyProject.Forms.frmResultsSpecific.lblResults.Text
			GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(D.Picture1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
			D.Close()
		End Sub)
		Click(Item)
		Graph = Shot
		SaveAllowed = Save
		Pressed = At
		Box = Size
		Return Readout
	End Function

	' Pixels of the graph area (10% to 90% across, 15% to 95% down) that are not white.
	Private Shared Function Drawn(ByVal Graph As Bitmap) As Integer
		Dim Count As Integer
		For Y = CInt(0.15 * Graph.Height) To CInt(0.95 * Graph.Height) - 1
			For X = CInt(0.1 * Graph.Width) To CInt(0.9 * Graph.Width) - 1
				If Graph.GetPixel(X, Y).ToArgb() <> Color.White.ToArgb() Then Count = Count + 1
			Next
		Next
		Return Count
	End Function

	<Fact>
	Public Sub GraphWindowsDrawAndReadOutTheValuesUnderTheMouse()
		AnalyseNaca2412()
		Dim Graph As Bitmap = Nothing
		Dim SaveAllowed As Boolean = True
		Dim P As Point
		Dim Box As Size

		' Alpha Plot: x runs from LeftSide to RightSide degrees over 10% to 90% of the width. A
		' trial copy may not save the picture.
		Dim Readout = OpenGraph("mnuGraphVsAlpha", 0.5, 0.5, Graph, SaveAllowed, P, Box)
		Assert.False(SaveAllowed)
		Assert.True(Drawn(Graph) > 1000)
		Dim X1 As Integer = 0.1 * Box.Width, X2 As Integer = 0.9 * Box.Width
		Dim Y1 As Integer = 0.15 * Box.Height, Y2 As Integer = 0.95 * Box.Height
		Dim Angle As Double = LeftSide + (P.X - X1) * (RightSide - LeftSide) / (X2 - X1)
		Dim Above As Integer = Enumerable.Range(0, Num_Alpha + 1).First(Function(I) Alpha(I, 0) / Degree > Angle)
		Dim Lift As Double = Lift_Coef(Above - 1, 0) + (Lift_Coef(Above, 0) - Lift_Coef(Above - 1, 0)) * (Angle * Degree - Alpha(Above - 1, 0)) / (Alpha(Above, 0) - Alpha(Above - 1, 0))
		Assert.Contains("Angle of Attack: " & FormatNumber(Angle, 1), Readout)
		Assert.Contains("Lift Coefficient: " & Space(7 - Len(FormatNumber(Lift, 4))) & FormatNumber(Lift, 4), Readout)

		' Drag Polar: y runs from Upper down to Lower lift over 15% to 95% of the height.
		Readout = OpenGraph("mnuLiftVsDrag", 0.5, 0.55, Graph, SaveAllowed, P, Box)
		Assert.True(Drawn(Graph) > 1000)
		Y1 = 0.15 * Box.Height : Y2 = 0.95 * Box.Height
		Dim Cl As Double = Upper - (P.Y - Y1) * (Upper - Lower) / (Y2 - Y1)
		Above = Enumerable.Range(0, Num_Alpha + 1).First(Function(I) Lift_Coef(I, 0) > Cl)
		Dim Drag As Double = Drag_Coef(Above - 1, 0) + (Drag_Coef(Above, 0) - Drag_Coef(Above - 1, 0)) * (Cl - Lift_Coef(Above - 1, 0)) / (Lift_Coef(Above, 0) - Lift_Coef(Above - 1, 0))
		Assert.Contains("Coefficient of Lift " & FormatNumber(Cl, 3), Readout)
		Assert.Contains("Drag Coefficient: " & Space(7 - Len(FormatNumber(Drag, 4))) & FormatNumber(Drag, 4), Readout)

		' Surface Velocity vs Chord: a point on the upper half lists v/V on the upper surface there.
		Readout = OpenGraph("mnuGraphVelocityVsAirfoil", 0.5, 0.3, Graph, SaveAllowed, P, Box)
		Assert.True(Drawn(Graph) > 1000)
		X1 = 0.1 * Box.Width : X2 = 0.9 * Box.Width
		Dim Position As Double = ((P.X - X1) / (X2 - X1) - 0.5) * Chord(0)
		Assert.Contains("Chord Location: " & FormatNumber(100 * (P.X - X1) / (X2 - X1), 1) & "%", Readout)
		Dim K As Integer = 2 * Foil_Data_Count(0) - 1
		Do While Air_Foil_Profile_X(K - 1, 0) >= Position
			K = K - 1
		Loop
		Dim VelocityRatio As Double = Math.Abs(Velocity(K - 1, 0, 0) + (Velocity(K, 0, 0) - Velocity(K - 1, 0, 0)) * (Position - Air_Foil_Profile_X(K - 1, 0)) / (Air_Foil_Profile_X(K, 0) - Air_Foil_Profile_X(K - 1, 0))) / Free_Stream(0, 0)
		Assert.Contains(FormatNumber(Alpha(0, 0) / Degree, 1) & Chr(176) & " " & FormatNumber(VelocityRatio, 4), Readout)
		Assert.False(Driver.Read(Function() Global.Project1.My.MyProject.Forms.frmResultsSpecific.Visible))
	End Sub

	' Opens a View > Tabulated Results window and returns its text.
	Private Shared Function OpenTable(ByVal Item As String) As String
		Dim Text As String = Nothing
		Driver.OnForm("frmResults", Sub(f)
			Text = CType(f, frmResults).Text1.Text
			f.Close()
		End Sub)
		Click(Item)
		Return Text
	End Function

	<Fact>
	Public Sub CoefficientsTableHasOneRowPerAngleWithTheComputedLift()
		AnalyseNaca2412()
		Dim Text As String = OpenTable("mnuViewResults")
		Dim Rows = Regex.Matches(Text, "^ +(-?\d+\.\d\d) +(-?\d\.\d\d\d) ", RegexOptions.Multiline)
		Assert.Equal(Num_Alpha + 1, Rows.Count)
		For I = 0 To Num_Alpha
			Assert.Equal(FormatNumber(Alpha(I, 0) / Degree, 2), Rows(I).Groups(1).Value)
			Assert.Equal(FormatNumber(Lift_Coef(I, 0), 3), Rows(I).Groups(2).Value)
		Next
	End Sub

	<Fact>
	Public Sub SurfaceValuesTableHasOneRowPerChordStation()
		AnalyseNaca2412()
		Dim Text As String = OpenTable("mnuViewvsChord")
		' 51 points: the leading edge is point 26, so each surface has 26 stations.
		Dim Rows = Regex.Matches(Text, "^  ([01]\.\d{5}) ", RegexOptions.Multiline)
		Assert.Equal(26, Rows.Count)
		Assert.Equal("0.00000", Rows(0).Groups(1).Value)
		Assert.Equal("1.00000", Rows(25).Groups(1).Value)
	End Sub
End Class
