Option Strict Off
Option Explicit On

<Collection("Program")>
Public Class FlapTests
	' File > Create > NACA 4 and 5 digit with its defaults (NACA 0012), OK, and the wing dialog OK.
	Private Sub Naca0012()
		Driver.OnForm("frmNACAGenerate4", Sub(f) CType(f, frmNACAGenerate4).UpdateCalcs.PerformClick())
		Driver.OnForm("frmWing", Sub(f) CType(f, frmWing).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
	End Sub

	' Edit > Control Surface Modeling: hinge and break at Hinge/1000, Angle/10 degrees, then OK or Cancel.
	Private Sub Flap(ByVal Hinge As Integer, ByVal Angle As Integer, ByVal OK As Boolean)
		Driver.OnForm("frmFlap", Sub(f)
			Dim Dialog As frmFlap = f
			Driver.Scroll(Dialog.Hinge_Bar, Hinge)
			Driver.Scroll(Dialog.BreakPoint_Bar, Hinge)
			Driver.Scroll(Dialog.Angle_Bar, Angle)
			If OK Then Dialog.UpdateCalcs.PerformClick() Else Dialog.Cancel.PerformClick()
		End Sub)
		If OK Then Driver.OnForm("frmWing", Sub(f) CType(f, frmWing).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuFlap.PerformClick())
	End Sub

	' The current section as x/c, y/c (point 1 = trailing edge).
	Private Function Points() As List(Of Double())
		Return Driver.Read(Function() Enumerable.Range(1, Foil_Data_Count(Airfoil)).Select(Function(I) New Double() {Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) + 0.5, Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)}).ToList())
	End Function

	' Lift coefficient at zero angle of attack, between the two analysed angles around it.
	Private Function LiftAtZero() As Double
		Return Driver.Read(Function()
			Dim I As Integer = 1
			Do While Alpha(I, Airfoil) < 0
				I += 1
			Loop
			Return Lift_Coef(I - 1, Airfoil) - (Lift_Coef(I, Airfoil) - Lift_Coef(I - 1, Airfoil)) * Alpha(I - 1, Airfoil) / (Alpha(I, Airfoil) - Alpha(I - 1, Airfoil))
		End Function)
	End Function

	<Fact>
	Public Sub PlainFlapTurnsTheTrailingEdgeDownAndRaisesLift()
		Driver.Start()
		Naca0012()
		Assert.Equal("NACA 0012", Driver.Read(Function() Header(0)))
		Dim Plain = Points()
		Dim Lift = LiftAtZero()

		Flap(750, 100, OK:=False)
		Assert.Equal(Plain, Points())
		Assert.Equal(0.7, Driver.Read(Function() Hinge_X(0)))
		Assert.Equal(0.0, Driver.Read(Function() Flap_Angle(0)))

		Flap(750, 100, OK:=True)
		Dim Flapped = Points()
		Assert.InRange(Flapped.Count, Plain.Count, 250)
		Assert.Equal(-0.25 * Math.Sin(10 * Math.PI / 180), Flapped(0)(1), 3)
		Assert.Equal(Flapped(0), Flapped.Last())
		' Trailing edge -> lower surface -> leading edge -> upper surface -> trailing edge: x falls, then rises.
		Dim Lead = Flapped.IndexOf(Flapped.OrderBy(Function(Q) Q(0)).First())
		For I = 1 To Flapped.Count - 1
			Assert.True(If(I <= Lead, Flapped(I)(0) < Flapped(I - 1)(0), Flapped(I)(0) > Flapped(I - 1)(0)), "point " & (I + 1))
		Next
		For Each P In Plain.Where(Function(Q) Q(0) < 0.75)
			Assert.Contains(Flapped, Function(Q) Q(0) = P(0) And Q(1) = P(1))
		Next
		Assert.True(LiftAtZero() > Lift + 0.3, "lift at zero alpha " & LiftAtZero() & " vs " & Lift)
		Assert.Equal(0.75, Driver.Read(Function() Hinge_X(0)), 9)

		' Opened again, it starts from the stored original, so at 0 degrees the section is the plain
		' one again (with the two break points added).
		Flap(750, 0, OK:=True)
		Dim Again = Points()
		Assert.Equal(Plain.Count + 2, Again.Count)
		Assert.Equal(Plain(0)(1), Again(0)(1), 9)
		Assert.Equal(Lift, LiftAtZero(), 2)
	End Sub

	<Fact>
	Public Sub SectionOfMoreThan150PointsIsRefused()
		Driver.Start()
		Naca0012()
		Driver.OnForm("frmCoordinateSpacing", Sub(f)
			CType(f, frmCoordinateSpacing).TwoFourOne.PerformClick()
			CType(f, frmCoordinateSpacing).UpdateCalcs.PerformClick()
		End Sub)
		Driver.OnForm("frmWing", Sub(f) CType(f, frmWing).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuCoordinateSpacing.PerformClick())
		Assert.Equal(241, Driver.Read(Function() Foil_Data_Count(0)))

		Driver.Run(Sub() Driver.MainForm.mnuFlap.PerformClick())
		Assert.Contains(Driver.Messages, Function(M) M.Contains("The maximum number of coordinate points allowed is 150."))
		Assert.Equal(241, Driver.Read(Function() Foil_Data_Count(0)))
		Assert.False(Driver.Read(Function() Flap_Creation_Flag(0)))
	End Sub
End Class
