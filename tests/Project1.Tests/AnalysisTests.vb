Option Strict Off
Option Explicit On

''' <summary>
''' The analysis options on a NACA 0012 made through File > Create > NACA 4 and 5 digit, each run
''' through its menu and dialog as the program joins them.
''' </summary>
<Collection("Program")>
Public Class AnalysisTests
	''' <summary>
	''' The program is started, the NACA dialog is answered with its defaults, and the result must
	''' be named NACA 0012.
	''' </summary>
	Private Shared Sub StartWithNaca0012()
		Driver.Start()
		' The handler is queued before Run because the menu click opens the dialog modally and
		' does not return until the dialog closes.
		Driver.OnForm("frmNACAGenerate4", Sub(F) CType(F, frmNACAGenerate4).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Assert.Equal("NACA 0012", Driver.Read(Function() Header(0)))
	End Sub

	' Opens Options > Reynolds Number and runs Steps in the dialog once its Load has ended.
	Private Shared Sub InReynoldsDialog(ByVal Steps As Action(Of frmReynoldsNumberCalculator))
		' OnFormLater is used here where StartWithNaca0012 uses OnForm, so Steps runs only after
		' the dialog's Load has finished.
		Driver.OnFormLater("frmReynoldsNumberCalculator", Sub(F) Steps(CType(F, frmReynoldsNumberCalculator)))
		Driver.Run(Sub() Driver.MainForm.mnuReynoldsNumber.PerformClick())
	End Sub

	' Types the Reynolds number into the dialog and presses OK.
	Private Shared Sub SetReynolds(ByVal Value As String)
		InReynoldsDialog(Sub(R)
			' The text is queued first; the click on the value opens the prompt that takes it.
			Driver.Type(Value)
			Driver.Click(R.Reynold)
			' UpdateCalcs applies the typed Reynolds number before the columns are read again.
			R.UpdateCalcs.PerformClick()
		End Sub)
	End Sub

	Private Shared Function Column(ByVal Values As Double(,)) As Double()
		' Rows 0 to Num_Alpha of column 0 are read on the UI thread, so the array has Num_Alpha +
		' 1 entries.
		Return Driver.Read(Function() Enumerable.Range(0, Num_Alpha + 1).Select(Function(I) Values(I, 0)).ToArray())
	End Function

	<Fact>
	Public Sub InviscidLiftIsTwoPiAlphaWithNoDrag()
		StartWithNaca0012()
		Driver.Run(Sub() Driver.MainForm.mnuInviscid.PerformClick())
		Dim A = Column(Alpha), Cl = Column(Lift_Coef), Cd = Column(Drag_Coef)
		For I = 1 To 3 ' -4.25, -0.5 and 3.25 degrees; a 12 % section lifts some 8 % above thin-airfoil theory
			Assert.InRange(Cl(I) / (2 * Math.PI * A(I)), 1.0, 1.12)
		Next
		' Inviscid analysis must give exactly zero drag at every angle.
		Assert.All(Cd, Sub(D) Assert.Equal(0.0, D))
		' A symmetric section has a zero-lift angle close to 0.
		Assert.InRange(Driver.Read(Function() Zero_Lift(0)), -0.01, 0.01)
	End Sub

	<Fact>
	Public Sub ViscousDragIsPositiveAndFallsWithReynoldsNumber()
		StartWithNaca0012()
		Driver.Run(Sub() Driver.MainForm.mnuViscous.PerformClick())
		' Each call reopens the dialog, so the same section is analysed at 500,000 and then at
		' 5,000,000.
		SetReynolds("500000")
		Dim Low = Column(Drag_Coef)
		SetReynolds("5000000")
		Dim High = Column(Drag_Coef)
		Assert.True(Driver.Read(Function() Driver.MainForm.mnuViscous.Checked))
		For I = 1 To 4
			' At each of rows 1 to 4, the drag at the higher Reynolds number must stay at or above
			' 0.003 and fall at least 0.0005 below the lower-Reynolds value.
			Assert.InRange(High(I), 0.003, Low(I) - 0.0005)
		Next
	End Sub

	<Fact>
	Public Sub ReynoldsMillionAtOneFootGivesTheSeaLevelVelocity()
		StartWithNaca0012()
		Dim Shown As String = ""
		InReynoldsDialog(Sub(R)
			Driver.Type("1")
			Driver.Click(R.Airfoil_Chord)
			Driver.Type("1000000")
			Driver.Click(R.Reynold)
			Shown = R.Free_Stream_Velocity.Text
			R.UpdateCalcs.PerformClick()
		End Sub)
		' V = Re * mu / (rho * c) with the sea-level rho the dialog sets and the viscosity of the reset.
		Dim V = 1000000.0 * 0.000000375 / (0.00237689 * 1.0)
		Assert.Equal("157.8 ft/sec", Shown)
		Assert.Equal(1.0, Driver.Read(Function() Chord(0)))
		Assert.All(Column(Free_Stream), Sub(S) Assert.Equal(V, S, 6))
		Assert.All(Column(Reynolds), Sub(R) Assert.Equal(1000000.0, R))
	End Sub

	<Fact>
	Public Sub TypedNonNumberReachesSelectErrorAndTheDialogGoesOn()
		StartWithNaca0012()
		Dim Text As String = ""
		InReynoldsDialog(Sub(R)
			Driver.Type("abc")
			Driver.Click(R.Reynold)
			Text = R.Reynold.Text
			' A new altitude, then Cancel: the air the analysis uses is the one from before.
			Driver.Scroll(R.Altitude_Bar, 10000)
			R.Cancel.PerformClick()
		End Sub)
		Assert.Contains("Please enter a number.", Driver.Messages)
		' After the non-number, the field still shows the previous 3,000,000.
		Assert.Equal("3,000,000", Text)
		Assert.Equal(3000000.0, Driver.Read(Function() Reynolds(0, 0)))
		Assert.Equal({0, 0.0023769, 0.000000375}, Driver.Read(Function() New Double() {MSL, Rho, Viscosity}))
	End Sub

	<Fact>
	Public Sub ReopenedInVelocityModeTheBarHoldsTheVelocity()
		StartWithNaca0012()
		InReynoldsDialog(Sub(R)
			R.Velocity_Calculation.Checked = True
			R.Cancel.PerformClick()
		End Sub)
		Dim Bar As Integer
		InReynoldsDialog(Sub(R)
			Bar = R.Number_Bar.Value
			R.Cancel.PerformClick()
		End Sub)
		' The default instance is cleared so later tests get a fresh dialog that is not left in
		' velocity mode.
		Driver.Run(Sub() Global.Project1.My.MyProject.Forms.frmReynoldsNumberCalculator = Nothing)
		' The bar holds the velocity times 20, truncated: for example, 160.03 ft/s gives 3200.
		Assert.Equal(Int(Driver.Read(Function() Free_Stream(0, 0)) * 20), Bar)
	End Sub

	<Fact>
	Public Sub ConstantLiftKeepsVelocitySquaredTimesLift()
		StartWithNaca0012()
		Driver.OnFormLater("frmConstantLift", Sub(F)
			Dim C = CType(F, frmConstantLift)
			Driver.Type("60")
			Driver.Click(C.Minimum_V)
			Driver.Type("200")
			Driver.Click(C.Maximum_V)
			C.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuConstantLift.PerformClick())
		Dim V = Column(Free_Stream), Cl = Column(Lift_Coef)
		' N is the last row, the slowest one.
		Dim N = V.Length - 1
		' Rows run from the maximum velocity down to the minimum.
		Assert.Equal(200.0, V(0))
		Assert.Equal(60.0, V(N))
		' Row 0 is solved for Cl = Cl(max) * (60 / 200)^2 to within 0.00005.
		Assert.InRange(Cl(0), Cl(N) * 0.09 - 0.0001, Cl(N) * 0.09 + 0.0001)
		Assert.InRange(Cl(N), 0.5, 2.0)
		' Constant lift must also switch on viscous analysis; "And" evaluates both menu checks.
		Assert.True(Driver.Read(Function() Driver.MainForm.mnuConstantLift.Checked And Driver.MainForm.mnuViscous.Checked))
	End Sub

	<Fact>
	Public Sub WingSimulationFliesItsWeightAtTheStallRow()
		StartWithNaca0012()
		' A new altitude, then Cancel: the air the analysis uses is the one from before.
		Driver.OnFormLater("frmWing", Sub(F)
			Driver.Scroll(CType(F, frmWing).Altitude_Bar, 22000)
			CType(F, frmWing).Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuWing.PerformClick())
		Assert.Equal({0, 0.0023769, 0.000000375}, Driver.Read(Function() New Double() {MSL, Rho, Viscosity}))
		Dim Label As String = ""
		Driver.OnFormLater("frmWing", Sub(F)
			Dim W = CType(F, frmWing)
			Driver.Scroll(W.Gross_Weight_Bar, 8800)
			Label = W.Gross_Weight.Text
			W.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuWing.PerformClick())
		' Only one section is loaded, so the wing dialog reports this before it runs.
		Assert.Contains(Driver.Messages, Function(M) M.StartsWith("Data is available for only one airfoil"))
		Assert.Equal("1,200 lb", Label)
		' Result holds: fastest and slowest row velocities, lift at the slowest row, density, wing
		' area (span times the mean of chords 0 and 2), MaxSpeed and the weight.
		Dim Result = Driver.Read(Function() New Double() {Free_Stream(0, 0), Free_Stream(Num_Alpha, 0), Lift_Coef(Num_Alpha, 0), Rho, WingSpan * (Chord(0) + Chord(2)) / 2, MaxSpeed, GrossWeight})
		' The slowest row flies the weight: V = sqrt(W / (0.5 * rho * S * Cl)), S = span * mean chord.
		Assert.Equal(1200.0, Result(6))
		' The first row is flown at the wing's maximum speed.
		Assert.Equal(Result(5), Result(0))
		Assert.Equal(Math.Sqrt(1200 / (0.5 * Result(3) * Result(4) * Result(2))), Result(1), 6)
		' The stall speed must lie between 50 and 1 below the top speed.
		Assert.InRange(Result(1), 50, Result(0) - 1)
		' The section shown before (the root) is shown again.
		Assert.Equal(0, Driver.Read(Function() Airfoil))
	End Sub

	<Fact>
	Public Sub CompressibilityRaisesTheLiftSlopeAtHigherMach()
		StartWithNaca0012()
		' Viscous analysis is switched on first so that the velocity typed below is used.
		Driver.Run(Sub() Driver.MainForm.mnuViscous.PerformClick())
		InReynoldsDialog(Sub(R)
			' 450 ft/s is about Mach 0.40, taking a sound speed near 1125 ft/s.
			Driver.Type("450")
			Driver.Click(R.Free_Stream_Velocity)
			R.UpdateCalcs.PerformClick()
		End Sub)
		Dim Plain = Column(Lift_Coef)
		Driver.Run(Sub() Driver.MainForm.mnuKarmanTsien.PerformClick())
		Dim Corrected = Column(Lift_Coef)
		' Mach 0.40: Prandtl-Glauert alone gives 1 / sqrt(1 - 0.16) = 1.09.
		Assert.InRange((Corrected(3) - Corrected(2)) / (Plain(3) - Plain(2)), 1.05, 1.2)
	End Sub

	<Fact>
	Public Sub RougherSurfaceRaisesTheDrag()
		StartWithNaca0012()
		Driver.Run(Sub() Driver.MainForm.mnuViscous.PerformClick())
		Dim Smooth = Column(Drag_Coef)
		Driver.OnFormLater("frmSurfaceConditions", Sub(F)
			Driver.Type("3")
			' The roughness is typed through a click on its label, as a user would enter it.
			Driver.Click(CType(F, frmSurfaceConditions).Roughness_Label)
			CType(F, frmSurfaceConditions).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuSurfaceCondtions.PerformClick())
		Dim Rough = Column(Drag_Coef)
		Assert.Equal(3.0, Driver.Read(Function() Roughness))
		For I = 1 To 4
			' Each row's drag must rise by more than 5 %; the message names the row and both
			' values.
			Assert.True(Rough(I) > Smooth(I) * 1.05, I & ": " & Rough(I) & " vs " & Smooth(I))
		Next
	End Sub

	<Fact>
	Public Sub NewAngleRangeGivesThatManyAngles()
		StartWithNaca0012()
		Driver.OnFormLater("frmAngleOfAttackAdjustment", Sub(F)
			Driver.Type("13")
			Driver.Click(CType(F, frmAngleOfAttackAdjustment).Num_Alpha_Display)
			CType(F, frmAngleOfAttackAdjustment).UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuAlpha.PerformClick())
		Dim A = Column(Alpha), Cl = Column(Lift_Coef)
		Assert.Equal(13, A.Length)
		For I = 0 To 12
			' Thirteen angles run from -8 to 22 degrees in steps of 2.5; dividing by Degree
			' converts radians to degrees.
			Assert.Equal(-8 + 2.5 * I, A(I) / Driver.Read(Function() Degree), 6)
		Next
		Assert.True(Cl(12) > Cl(11))
		' A scroll bar's highest reachable Value is Maximum - LargeChange + 1, so this makes 3000
		' reachable.
		Assert.Equal(3000 + Driver.Read(Function() Driver.MainForm.Alpha_Adjust_Bar.LargeChange) - 1, Driver.Read(Function() Driver.MainForm.Alpha_Adjust_Bar.Maximum))
	End Sub

	<Fact>
	Public Sub AngleAndScaleBarsMoveTheSectionAndTheScale()
		StartWithNaca0012()
		Driver.Run(Sub()
			' Both bars move in one Run so that both changes apply before anything is read.
			Driver.Scroll(Driver.MainForm.Alpha_Adjust_Bar, 1900)
			Driver.Scroll(Driver.MainForm.Scale_Adjust_Bar, 1400)
		End Sub)
		Assert.Equal(3.0, Driver.Read(Function() A_O_A / Degree), 6)
		Assert.Equal(1550.0, Driver.Read(Function() Velocity_Scale))
	End Sub
End Class
