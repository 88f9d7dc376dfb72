Option Strict Off
Option Explicit On

''' <summary>
''' These tests share the "Program" collection, so they run one after another on the Driver's single
''' UI thread. The collection fixture disposes the windows after the last test. Each test calls
''' Driver.Start, which resets the main form in a new data folder.
''' </summary>
<Collection("Program")>
Public Class EditToolsTests
	' File > Create > NACA 4 and 5 digit with the given thickness, OK.
	Private Shared Sub LoadNaca(Optional ByVal Thickness As Double = 12)
		' NACA_Thickness is set before the menu click so the generator dialog opens with it. The
		' frmNACAGenerate4 step must be queued before the click, because Run does not return until
		' the modal dialog has closed.
		Driver.Run(Sub() NACA_Thickness = Thickness)
		Driver.OnForm("frmNACAGenerate4", Sub(f) CType(f, frmNACAGenerate4).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
	End Sub

	' Edit > Coordinate Spacing: the given choice, then OK.
	Private Shared Sub Respace(ByVal Choice As String)
		Driver.OnForm("frmCoordinateSpacing", Sub(f)
			' Controls.Find with True also searches inside containers, so an option nested in a
			' frame is found by its name. Index 0 throws if no control has that name.
			Dim Control As Object = f.Controls.Find(Choice, True)(0)
			Control.PerformClick()
			CType(f, frmCoordinateSpacing).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuCoordinateSpacing.PerformClick())
	End Sub

	' Half thickness of a NACA 00xx section (closed trailing edge) at x/c.
	Private Shared Function Thickness(ByVal X As Double, ByVal T As Double) As Double
		' The coefficient -0.1036 closes the trailing edge. For example, at X = 1 the bracket is
		' 0.2969 - 0.126 - 0.3516 + 0.2843 - 0.1036 = 0, so the thickness there is 0 for any T.
		Return 5 * T * (0.2969 * Math.Sqrt(X) - 0.126 * X - 0.3516 * X ^ 2 + 0.2843 * X ^ 3 - 0.1036 * X ^ 4)
	End Function

	' Mouse event on the main picture at point I of the current section.
	Private Shared Sub Mouse(ByVal Kind As String, ByVal Button As MouseButtons, ByVal I As Integer)
		Driver.Run(Sub()
			' Scales the point by Scale_Factor over the chord about Center_X and Center_Y. Y is
			' subtracted because pixel rows grow downward.
			Dim X = CInt(Center_X + Air_Foil_Data_X(I, Airfoil) * Scale_Factor / Chord(Airfoil))
			Dim Y = CInt(Center_Y - Air_Foil_Data_Y(I, Airfoil) * Scale_Factor / Chord(Airfoil))
			' The protected OnMouseMove, OnMouseDown or OnMouseUp is invoked through reflection,
			' so Big_Picture's handlers run as they would for a real mouse.
			GetType(Control).GetMethod("OnMouse" & Kind, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Driver.MainForm.Big_Picture, {New MouseEventArgs(Button, 1, X, Y, 0)})
		End Sub)
	End Sub

	' The picture the program drew last (Display and the previews keep a copy on the clipboard).
	Private Shared Function Picture() As Image
		' The clipboard is read on the UI thread. Callers use Driver.Read, unless they are already
		' in a form step.
		Return Global.Project1.My.MyProject.Computer.Clipboard.GetImage()
	End Function

	' Pixels of the last picture that are not white, or of the given colour.
	Private Shared Function Ink(Optional ByVal Drawn As Image = Nothing, Optional ByVal Argb As Integer = 0) As Integer
		' Copying into a new Bitmap and locking it as Format32bppArgb makes each pixel one
		' Integer. Opaque white is then -1, so Argb = 0 counts every pixel that is not white.
		Dim Bmp As New Bitmap(If(Drawn, Driver.Read(Function() Picture())))
		Dim Data = Bmp.LockBits(New Rectangle(0, 0, Bmp.Width, Bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
		Dim Pixels(Bmp.Width * Bmp.Height - 1) As Integer
		Runtime.InteropServices.Marshal.Copy(Data.Scan0, Pixels, 0, Pixels.Length)
		Bmp.UnlockBits(Data)
		Return Pixels.Count(Function(P) If(Argb = 0, P <> -1, P = Argb))
	End Function

	<Fact>
	Public Sub CoordinateSpacingRespacesOnTheSameShapeAndRefusesPast250()
		Driver.Start()
		LoadNaca()
		' A 61-point NACA 0012: trailing edge, lower surface, leading edge (31), upper surface.
		Driver.Run(Sub()
			For I = 1 To 61
				' I = 1 gives X = 1 (the trailing edge), I = 31 gives cos π = -1 and so X = 0 (the
				' leading edge), and I = 61 gives X = 1 again.
				Dim X = (1 + Math.Cos(2 * Math.PI * (I - 1) / 60)) / 2
				Air_Foil_Data_X(I, 0) = (X - 0.5) * Chord(0)
				' Points before 31 take negative y and form the lower surface. Point 31 has
				' thickness 0 at X = 0.
				Air_Foil_Data_Y(I, 0) = If(I < 31, -1, 1) * Thickness(X, 0.12) * Chord(0)
			Next
			Foil_Data_Count(0) = 61
		End Sub)
		Respace("OneTwentyOne")
		Assert.Equal(121, Driver.Read(Function() Foil_Data_Count(0)))
		For I = 1 To 121
			Dim X = Driver.Read(Function() Air_Foil_Data_X(I, 0) / Chord(0) + 0.5)
			Dim Y = Driver.Read(Function() Air_Foil_Data_Y(I, 0) / Chord(0))
			Assert.InRange(Math.Abs(Y) - Thickness(X, 0.12), -0.002, 0.002)
			' Here the leading edge is point 61 of 121, with y near 0, so its sign is not checked.
			' Points before it must lie below the chord and points after it above.
			Assert.True(Math.Abs(Y) < 0.00001 Or (I < 61) = (Y < 0))
		Next
		' A lift coefficient above 1 at the last angle shows that the analysis was run again on
		' the respaced section.
		Assert.True(Driver.Read(Function() Lift_Coef(Num_Alpha, 0)) > 1)

		' 181 points doubled would be 361: Double is refused and the 241 preselected stays.
		Respace("OneEightOne")
		Respace("DoubleSurface")
		Assert.Equal(241, Driver.Read(Function() Foil_Data_Count(0)))
	End Sub

	<Fact>
	Public Sub SpacingPreviewMarksThePointsOfTheThirdSection()
		Driver.Start()
		LoadNaca()
		' Choosing the second slot makes the next LoadNaca fill it. After mnuAirfoil_3, Airfoil is
		' 2 (zero-based).
		Driver.Run(Sub() Driver.MainForm.mnuAirfoil_2.PerformClick())
		LoadNaca(15)
		Driver.Run(Sub() Driver.MainForm.mnuAirfoil_3.PerformClick())
		LoadNaca(18)
		Dim Preview As Image = Nothing
		Driver.OnForm("frmCoordinateSpacing", Sub(f)
			' The picture is taken while the dialog is still open, because the clipboard may
			' change after Cancel.
			Preview = Picture()
			CType(f, frmCoordinateSpacing).Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuCoordinateSpacing.PerformClick())
		Assert.Equal(2, Driver.Read(Function() Airfoil))
		' Color.Red.ToArgb() is opaque red, so only the red point marks are counted.
		Assert.True(Ink(Preview, Color.Red.ToArgb()) > 300)
	End Sub

	<Fact>
	Public Sub SmoothingLowersARaisedPointUndoAndCancelGiveItBack()
		Driver.Start()
		LoadNaca()
		Dim Raised = Driver.Read(Function() Air_Foil_Data_Y(40, 0) + 0.05)
		Driver.Run(Sub() Air_Foil_Data_Y(40, 0) = Raised)
		Driver.Run(Sub() Driver.MainForm.mnuSmooth.PerformClick())
		' Drag from point 35 to point 45 with the left button, then Smooth.
		Mouse("Move", MouseButtons.None, 35)
		Mouse("Down", MouseButtons.Left, 35)
		Mouse("Move", MouseButtons.Left, 45)
		Mouse("Up", MouseButtons.Left, 45)
		Driver.Run(Sub() Driver.MainForm.OptionButton0.PerformClick())
		Assert.InRange(Driver.Read(Function() Air_Foil_Data_Y(40, 0)), Raised - 0.06, Raised - 0.04)
		Driver.Run(Sub() Driver.MainForm.OptionButton1.PerformClick())
		Assert.Equal(Raised, Driver.Read(Function() Air_Foil_Data_Y(40, 0)))

		Driver.Run(Sub() Driver.MainForm.OptionButton0.PerformClick())
		Driver.Run(Sub() Driver.MainForm.OptionButton2.PerformClick())
		Driver.Run(Sub() Driver.MainForm.OptionButton4.PerformClick())
		Assert.Equal(Raised, Driver.Read(Function() Air_Foil_Data_Y(40, 0)))
		' The Or is False only when the smoothing buttons are hidden and mnuSmoothSelected is
		' cleared.
		Assert.False(Driver.Read(Function() Driver.MainForm.OptionButton0.Visible Or mnuSmoothSelected))
	End Sub

	<Fact>
	Public Sub TwoSectionsKeepTheirOwnResultsAndDeletingTheFirstMovesTheSecondUp()
		Driver.Start()
		LoadNaca()
		Driver.Run(Sub() Driver.MainForm.mnuAirfoil_2.PerformClick())
		LoadNaca(18)
		Dim Lift = Driver.Read(Function() {Lift_Coef(Num_Alpha, 0), Lift_Coef(Num_Alpha, 1)})
		Assert.NotEqual(Lift(0), Lift(1))
		Assert.Equal("Airfoil 1 - NACA 0012|Airfoil 2 - NACA 0018", Driver.Read(Function() Driver.MainForm.mnuAirfoil_1.Text & "|" & Driver.MainForm.mnuAirfoil_2.Text))

		Driver.Run(Sub() Driver.MainForm.btnAirfoil1.PerformClick())
		Assert.Equal(0, Driver.Read(Function() Airfoil))
		Driver.Run(Sub() Driver.MainForm.mnuDeleteAirfoil.PerformClick())
		' Driver.Answer is Yes here, so the deletion is confirmed.
		Assert.Contains("Do you want delete NACA 0012?", Driver.Messages)
		Assert.Equal("NACA 0018", Driver.Read(Function() Header(0)))
		Assert.Equal(Lift(1), Driver.Read(Function() Lift_Coef(Num_Alpha, 0)))
		' The second slot, freed when the sections move up, holds no points.
		Assert.Equal(0, Driver.Read(Function() Foil_Data_Count(1)))
		Assert.Equal("Airfoil 1 - NACA 0018|Airfoil 2", Driver.Read(Function() Driver.MainForm.mnuAirfoil_1.Text & "|" & Driver.MainForm.mnuAirfoil_2.Text))
		Assert.False(Driver.Read(Function() Driver.MainForm.btnAirfoil2.Enabled))
	End Sub

	<Fact>
	Public Sub ShowCoordinatesAndAThickerLineChangeThePicture()
		Driver.Start()
		LoadNaca()
		Dim Plain = Ink()
		Driver.Run(Sub() Driver.MainForm.mnuShowAirfoilPoints.PerformClick())
		Dim Marked = Ink()
		Assert.True(Marked > Plain)
		Driver.OnForm("frmDisplayOptions", Sub(f)
			CType(f, frmDisplayOptions).Airfoil_Screen_Thick.PerformClick()
			CType(f, frmDisplayOptions).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuGraphicOptions.PerformClick())
		' The thick option sets the screen line width to 3, and the redraw then adds over 1000
		' inked pixels.
		Assert.Equal(3, Driver.Read(Function() Airfoil_Screen_Width))
		Assert.True(Ink() > Marked + 1000)
	End Sub

	<Fact>
	Public Sub RenameChangesHeaderMenuAndFileAndAnEmptyNameKeepsTheOld()
		Driver.Start()
		LoadNaca()
		Dim Names = Function() Driver.Read(Function() Header(0) & "|" & Data_File(0) & "|" & Driver.MainForm.mnuAirfoil_1.Text)
		Dim Rename = Sub(NewName As String, Button As String)
			' f.Controls(Button) looks up the button by name among the form's top-level controls
			' only.
			Driver.OnForm("frmRename", Sub(f)
				CType(f, frmRename).New_Name.Text = NewName
				CType(f.Controls(Button), Button).PerformClick()
			End Sub)
			Driver.Run(Sub() Driver.MainForm.mnuRename.PerformClick())
		End Sub
		Rename("Wing root", "UpdateCalcs")
		Assert.Equal("Wing root|Wing root.dat|Airfoil 1 - Wing root", Names())
		' An empty name is expected to leave header, file name and menu text unchanged.
		Rename("", "UpdateCalcs")
		Assert.Equal("Wing root|Wing root.dat|Airfoil 1 - Wing root", Names())
		Rename("Tip", "Cancel")
		Assert.Equal("Wing root|Wing root.dat|Airfoil 1 - Wing root", Names())
	End Sub
End Class
