Option Strict Off
Option Explicit On

''' <summary>
''' File > Create > NACA 4 and 5 digit, File > Create > Oshkosh and File > Inverse Design, each
''' opened from the main window's menu and worked through its own dialog.
''' </summary>
<Collection("Program")>
Public Class CreateTests

	' A user's click on a value label, which asks for a typed value.
	Private Shared Sub ClickOn(ByVal Target As Control)
		GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
	End Sub

	' Under Mono, InputBox shows a plain Form with one TextBox: type the text and press OK.
	Private Shared Sub TypeIntoInputBox(ByVal Text As String)
		Driver.OnForm("Form", Sub(F)
			F.Controls.OfType(Of TextBox)().First().Text = Text
			F.DialogResult = DialogResult.OK
		End Sub)
	End Sub

	' Under Mono, a file dialog is a CommonDialog+DialogForm: type the file name and press Save/Open
	' (Cancel if the dialog refused it).
	Private Shared Sub AnswerFileDialog(ByVal Name As String)
		Driver.OnForm("DialogForm", Sub(F)
			Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
			Dim Dialog = F.GetType().GetField("owner", Flags).GetValue(F)
			CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = Name
			CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dialog), Button).PerformClick()
			If F.DialogResult = DialogResult.None Then CType(GetType(FileDialog).GetField("cancelButton", Flags).GetValue(Dialog), Button).PerformClick()
		End Sub)
	End Sub

	' The current section's points 1..count, as fractions of chord (on the UI thread).
	Private Shared Function CurrentPoints() As Double(,)
		Dim Result(Foil_Data_Count(Airfoil), 1) As Double
		For I = 1 To Foil_Data_Count(Airfoil)
			Result(I, 0) = Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)
			Result(I, 1) = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)
		Next
		Return Result
	End Function

	Private Shared Function Points() As Double(,)
		Return Driver.Read(AddressOf CurrentPoints)
	End Function

	' Largest gap between a point and its mirror image across the chord line.
	Private Shared Function Asymmetry(ByVal P As Double(,)) As Double
		Dim N = P.GetUpperBound(0)
		For I = 1 To N
			Asymmetry = Math.Max(Asymmetry, Math.Abs(P(I, 1) + P(N + 1 - I, 1)))
		Next
	End Function

	' The generator's 51 points pair lower 25 - K with upper 27 + K about one mean-line station.
	Private Shared Sub Stations(ByVal P As Double(,), ByRef Thickness() As Double, ByRef Camber() As Double, ByRef X() As Double)
		ReDim Thickness(23), Camber(23), X(23)
		For K = 0 To 23
			Thickness(K) = Math.Sqrt((P(27 + K, 0) - P(25 - K, 0)) ^ 2 + (P(27 + K, 1) - P(25 - K, 1)) ^ 2)
			Camber(K) = (P(27 + K, 1) + P(25 - K, 1)) / 2
			X(K) = (P(27 + K, 0) + P(25 - K, 0)) / 2 + 0.5
		Next
	End Sub

	<Fact>
	Public Sub Naca2412FromTheBarsAndTypedValues()
		Driver.Start()
		Dim Seen As New List(Of String)
		TypeIntoInputBox("30")
		TypeIntoInputBox("0.5")
		Driver.OnForm("frmNACAGenerate4", Sub(F)
			Dim D = CType(F, frmNACAGenerate4)
			ClickOn(D.Thickness)
			ClickOn(D.MaxMean)
			Seen.Add(D.MaxMeanPosition.Text)
			Driver.Scroll(D.MaxMean_Bar, 200)
			Driver.Scroll(D.MaxMeanPos_Bar, 400)
			Seen.Add(D.Name_Label.Text)
			D.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Assert.Contains(Driver.Messages, Function(M) M.Contains("The allowable range is between" & vbCrLf & "3 and 25."))
		Assert.Equal({"Chordwise position of the mean line maximum: 10.0", "NACA 2412"}, Seen.ToArray())
		Assert.Equal("NACA 2412", Driver.Read(Function() Header(Airfoil)))

		Dim T(), C(), X() As Double
		Stations(Points(), T, C, X)
		For K = 0 To 23
			' The published half-thickness at the generator's cosine station, for 12 percent.
			Dim Xs = (1 - Math.Cos((K + 1) * 7.2 * Math.PI / 180)) / 2
			Dim Formula = 5 * 0.12 * (0.2969 * Math.Sqrt(Xs) - 0.126 * Xs - 0.3516 * Xs ^ 2 + 0.2843 * Xs ^ 3 - 0.1015 * Xs ^ 4)
			Assert.InRange(T(K), 2 * Formula - 0.00001, 2 * Formula + 0.00001)
		Next
		Assert.InRange(T.Max(), 0.1195, 0.1201)
		Dim Top = Array.IndexOf(C, C.Max())
		Assert.InRange(C(Top), 0.0199, 0.02)
		Assert.InRange(X(Top), 0.39, 0.42)
		' The main window analysed it: positive camber lifts at zero alpha.
		Assert.InRange(Driver.Read(Function() Zero_Lift(Airfoil)), -2.3, -1.9)

		' A thin section keeps two thickness digits; Cancel leaves the previous section.
		Driver.OnForm("frmNACAGenerate4", Sub(F)
			Dim D = CType(F, frmNACAGenerate4)
			Driver.Scroll(D.Thickness_Bar, 60)
			Seen.Add(D.Name_Label.Text)
			D.MeanLine230.PerformClick()
			Seen.Add(D.Name_Label.Text)
			D.Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Assert.Equal({"NACA 2406", "NACA 23006"}, Seen.Skip(2).ToArray())
		Assert.Equal("NACA 2412", Driver.Read(Function() Header(Airfoil)))
		Assert.Equal("NACA 2412.dat", Driver.Read(Function() Data_File(Airfoil)))
		Assert.Equal(51, Driver.Read(Function() Foil_Data_Count(Airfoil)))
	End Sub

	<Fact>
	Public Sub Naca23012AndTheFiveDigitNames()
		Driver.Start()
		Dim Names As New List(Of String)
		Driver.OnForm("frmNACAGenerate4", Sub(F)
			Dim D = CType(F, frmNACAGenerate4)
			For Each R In {D.MeanLine210, D.MeanLine220, D.MeanLine240, D.MeanLine250, D.MeanLine230}
				R.PerformClick()
				Names.Add(D.Name_Label.Text)
			Next
			D.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Assert.Equal({"NACA 21012", "NACA 22012", "NACA 24012", "NACA 25012", "NACA 23012"}, Names.ToArray())

		Dim T(), C(), X() As Double
		Stations(Points(), T, C, X)
		Assert.InRange(T.Max(), 0.1195, 0.1201)
		' The 230 mean line (m = 0.2025, k1 = 15.957) peaks where its slope is zero.
		Dim M = 0.2025, K1 = 15.957, Xm = M * (1 - Math.Sqrt(M / 3))
		Dim Peak = K1 / 6 * (Xm ^ 3 - 3 * M * Xm ^ 2 + M ^ 2 * (3 - M) * Xm)
		Assert.InRange(C.Max(), Peak - 0.0002, Peak)
		Assert.InRange(Driver.Read(Function() Zero_Lift(Airfoil)), -1.4, -1.0)
	End Sub

	<Fact>
	Public Sub OshkoshDefaultAndChangedSettings()
		Dim Lift As New List(Of String)
		Driver.Start()
		Driver.OnForm("frmOshkosh", Sub(F)
			Lift.Add(CType(F, frmOshkosh).Design_Cl.Text)
			CType(F, frmOshkosh).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuOshkoshGenerate.PerformClick())
		Dim Default1 = Points()
		Assert.True(Asymmetry(Default1) < 0.000001)
		Assert.InRange(Driver.Read(Function() Zero_Lift(Airfoil)), -0.01, 0.01)

		' The angle is the design angle of attack: it moves the design lift and the pressure curve,
		' while the section stays; the camber bar reshapes it.
		Driver.OnForm("frmOshkosh", Sub(F)
			Dim D = CType(F, frmOshkosh)
			Driver.Scroll(D.Angle_Bar, 600)
			Lift.Add(D.Design_Cl.Text)
			Assert.Equal(Default1, CurrentPoints())
			Driver.Scroll(D.Yc_Bar, 500)
			D.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuOshkoshGenerate.PerformClick())
		Assert.Equal({"Design Lift Coefficient: 0.000", "Design Lift Coefficient: 0.613"}, Lift.ToArray())
		Assert.Equal("Oshkosh (Xc=-0.0650)(Yc=0.0500)(Xt=1.0540)(Yt=0.0000)(D=0.260)", Driver.Read(Function() Header(Airfoil)))
		Assert.True(Asymmetry(Points()) > 0.01)
		Assert.True(Driver.Read(Function() Zero_Lift(Airfoil)) < -1)

		' Cancel leaves the section, its name and its file name as they were.
		Dim Before = Driver.Read(Function() Header(Airfoil) & "|" & Data_File(Airfoil))
		Driver.OnForm("frmOshkosh", Sub(F)
			Driver.Scroll(CType(F, frmOshkosh).Yc_Bar, 300)
			CType(F, frmOshkosh).Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuOshkoshGenerate.PerformClick())
		Assert.Equal(Before, Driver.Read(Function() Header(Airfoil) & "|" & Data_File(Airfoil)))
	End Sub

	<Fact>
	Public Sub InverseDesignDefaultIsSymmetricAndABarChangesIt()
		Driver.Start()
		Dim Changed As Double(,) = Nothing
		Dim Default1 As Double(,) = Nothing
		Driver.OnForm("frmCreate", Sub(F)
			Dim D = CType(F, frmCreate)
			D.Create_Button.PerformClick()
			Default1 = CurrentPoints()
			Driver.Scroll(D.Slope_Bar, D.Slope_Bar.Value - 100)
			D.Create_Button.PerformClick()
			Changed = CurrentPoints()
			D.Restore_Previous.PerformClick()
			D.Create_Button.PerformClick()
			D.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuCreate.PerformClick())
		Assert.Equal("Default Symmetric", Driver.Read(Function() Header(Airfoil)))
		Assert.Equal(91, Default1.GetUpperBound(0))
		Assert.True(Asymmetry(Default1) < 0.0001)
		Assert.True(Asymmetry(Changed) < 0.0001)
		Dim Moved = 0.0
		For I = 1 To 91
			Moved = Math.Max(Moved, Math.Abs(Changed(I, 1) - Default1(I, 1)))
		Next
		Assert.True(Moved > 0.001)
		' Restore Previous went back to the last created design, now in the main window.
		Assert.True(Asymmetry(Points()) < 0.0001)
		Assert.InRange(Driver.Read(Function() Zero_Lift(Airfoil)), -0.01, 0.01)
	End Sub

	<Fact>
	Public Sub InverseDesignAsymmetricBranch()
		Driver.Start()
		Dim LeadingEdgeY As Double
		Driver.OnForm("frmCreate", Sub(F)
			Dim D = CType(F, frmCreate)
			D.mnuAirfoilDefault2.PerformClick()
			Assert.False(Symmetric_Create_Option)
			D.Create_Button.PerformClick()
			Dim P = CurrentPoints()
			Dim Le = Enumerable.Range(1, 91).OrderBy(Function(I) P(I, 0)).First()
			LeadingEdgeY = P(Le, 1)
			D.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuCreate.PerformClick())
		Assert.Equal("Default Non-symmetric", Driver.Read(Function() Header(Airfoil)))
		Assert.InRange(LeadingEdgeY, -0.00001, 0.00001)
		Assert.True(Asymmetry(Points()) > 0.01)
		' The section's zero-lift angle is the design's Alpha_Zero, with the opposite sign.
		Dim AlphaZero = Driver.Read(Function() Alpha_Zero(Airfoil) / Degree)
		Assert.InRange(Driver.Read(Function() Zero_Lift(Airfoil)), -AlphaZero - 0.1, -AlphaZero + 0.1)
	End Sub

	<Fact>
	Public Sub InverseDesignFileSavesAndOpensBack()
		Driver.Start()
		Driver.Start(NewFolder:=False)
		' A fresh program run has a fresh dialog: the first start (licence file made) disabled Open in this one.
		Driver.Run(Sub() Global.Project1.My.MyProject.Forms.frmCreate = Nothing)
		Dim State = Function() String.Join(" ", New Double() {End_V(Airfoil), End_Slope_Top(Airfoil), Top_Pressure_Recovery(Airfoil), Top_Pressure_Recovery_Slope(Airfoil), End_Slope_Bottom(Airfoil), Bottom_Pressure_Recovery(Airfoil), Bottom_Pressure_Recovery_Slope(Airfoil), Alpha_Zero(Airfoil)}) & " " & String.Join(" ", Enumerable.Range(1, 12).Select(Function(I) Slope(I, Airfoil) & "@" & Theta_Slope(I, Airfoil)))
		Dim Saved As String = "", Changed As String = "", Opened As String = ""
		Dim SaveEnabled As Boolean
		Dim SavedTo As String = ""
		AnswerFileDialog(Path.Combine(Driver.Folder, "Mine.apm"))
		AnswerFileDialog(Path.Combine(Driver.Folder, "Mine.apm"))
		' A file that ends after two values: a message, and the last good design comes back.
		File.WriteAllLines(Path.Combine(Driver.Folder, "Short.apm"), {"Short", "0.5", "0.3"})
		AnswerFileDialog(Path.Combine(Driver.Folder, "Short.apm"))
		Dim AfterShort As String = ""
		Driver.OnForm("frmCreate", Sub(F)
			Dim D = CType(F, frmCreate)
			D.mnuAirfoilDefault2.PerformClick()
			D.Airfoil_Name.Text = "Mine"
			' A trial copy may not save; the handler is what a licensed copy's menu item runs.
			SaveEnabled = D.mnuFileSave.Enabled
			D.mnuFileSave_Click(D.mnuFileSave, EventArgs.Empty)
			Saved = State()
			SavedTo = Design_Directory
			D.mnuAirfoilDefault1.PerformClick()
			Changed = State()
			D.mnuFileOpen.PerformClick()
			Opened = State()
			D.mnuFileOpen.PerformClick()
			AfterShort = State() & " " & D.Airfoil_Name.Text
			D.Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuCreate.PerformClick())
		' Under Mono a form left to the finalizer can throw as the test process ends: the dialog,
		' which owns the message box and the file dialog's window, is disposed on the UI thread.
		Driver.Run(Sub() Global.Project1.My.MyProject.Forms.frmCreate.Dispose())
		Assert.False(SaveEnabled)
		Assert.True(File.Exists(Path.Combine(Driver.Folder, "Mine.apm")))
		Assert.Equal(Driver.Folder & "/", SavedTo)
		Assert.NotEqual(Saved, Changed)
		Assert.Equal(Saved, Opened)
		Assert.Contains(Driver.Messages, Function(M) M.StartsWith("The file " & Path.Combine(Driver.Folder, "Short.apm") & " could not be read"))
		' The two values the file held are back, and so is the name.
		Assert.Equal(Saved.Split(" "c).Take(2), AfterShort.Split(" "c).Take(2))
		Assert.EndsWith(" Mine", AfterShort)
		Assert.Equal("Mine", Driver.Read(Function() Design_Name(Airfoil)))
	End Sub
End Class
