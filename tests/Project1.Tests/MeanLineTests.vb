Option Strict Off
Option Explicit On

<Collection("Program")>
Public Class MeanLineTests
	' From the start: File > Create > NACA 4 and 5 digit with its defaults (NACA 0012), OK.
	Private Function Generate0012() As Double()
		Driver.Start()
		' Pressing OK at once keeps the dialog's defaults, which the header check below confirms
		' as NACA 0012.
		Driver.OnForm("frmNACAGenerate4", Sub(f) CType(f, frmNACAGenerate4).UpdateCalcs.PerformClick())
		' The analysis window follows generation, and its UpdateCalcs runs the analysis so that
		' the lift and zero-lift values are filled.
		Driver.OnForm("frmWing", Sub(f) CType(f, frmWing).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate4.PerformClick())
		Assert.Equal("NACA 0012", Header(0))
		Return Ordinates()
	End Function

	Private Function Ordinates() As Double()
		' Point arrays are indexed from 1 to Foil_Data_Count, and the second index is airfoil slot
		' 0.
		Return Enumerable.Range(1, Foil_Data_Count(0)).Select(Function(I) Air_Foil_Data_Y(I, 0)).ToArray()
	End Function

	' Edit > Mean Line Modification with the given steps, then the analysis that follows OK.
	Private Sub Modify(ByVal Steps As Action(Of frmMeanLineMod))
		Driver.OnForm("frmMeanLineMod", Sub(f) Steps(CType(f, frmMeanLineMod)))
		Driver.OnForm("frmWing", Sub(f) CType(f, frmWing).UpdateCalcs.PerformClick())
		Driver.Run(Sub() Driver.MainForm.mnuMeanLineModify.PerformClick())
	End Sub

	Private Sub FourDigit2At40(ByVal f As frmMeanLineMod)
		f.FourDigit.PerformClick()
		' The bar values 200 and 400 show up as "2.00 at 40.0" in the header asserted below.
		Driver.Scroll(f.MaxMean_Bar, 200)
		Driver.Scroll(f.MaxMeanPos_Bar, 400)
		f.UpdateCalcs.PerformClick()
	End Sub

	<Fact>
	Public Sub FourDigitMeanLineCambersTheSection()
		Dim Y0 = Generate0012()
		Modify(AddressOf FourDigit2At40)
		Dim Y1 = Ordinates()
		Dim N = Y1.Length
		' Point i (lower) and N+1-i (upper) share x: thickness unchanged, the mean line rises.
		Dim Rise(N - 1), X(N - 1) As Double
		For I = 0 To N - 1
			Assert.Equal(Y0(N - 1 - I) - Y0(I), Y1(N - 1 - I) - Y1(I), 9)
			' The rise is the mean of the upper and lower shifts over the chord. X moves the
			' stored coordinate by +0.5 so that it runs from 0 to 1.
			Rise(I) = (Y1(N - 1 - I) + Y1(I) - Y0(N - 1 - I) - Y0(I)) / 2 / Chord(0)
			X(I) = Air_Foil_Data_X(I + 1, 0) / Chord(0) + 0.5
		Next
		' K is the first lower point with x below 0.4. Interpolating the rise between points K-1
		' and K at x = 0.4 should give a camber of 0.02 to three decimals. This relies on the
		' point at index 0 lying aft of 0.4.
		Dim K = Array.FindIndex(X, Function(V) V < 0.4)
		Assert.Equal(0.02, Rise(K - 1) + (Rise(K) - Rise(K - 1)) * (0.4 - X(K - 1)) / (X(K) - X(K - 1)), 3)
		Assert.Equal("NACA 0012 mean line 2.00 at 40.0", Header(0))
		Assert.Equal(Header(0) & ".dat", Data_File(0))
		Assert.True(Zero_Lift(0) < -1, "zero-lift angle " & Zero_Lift(0))
	End Sub

	<Fact>
	Public Sub SixSeriesMeanLineGivesItsDesignLift()
		Generate0012()
		Modify(Sub(f)
			Driver.Scroll(f.Design_Lift1_Bar, 400)
			f.UpdateCalcs.PerformClick()
		End Sub)
		Assert.Equal("NACA 0012 (Cl=0.400 a=1.00)", Header(0))
		' Inviscid lift at zero angle of attack, between the computed angles around it.
		Dim I = 1
		' Starting at index 1 guarantees I-1 exists. The loop stops at the first angle at or above
		' zero.
		Do While Alpha(I, 0) < 0
			I += 1
		Loop
		' This interpolates Cl linearly to zero angle. For example, Alpha -2 with Cl 0.2 and Alpha
		' 2 with Cl 0.6 gives 0.2 - (-2)*0.1 = 0.4.
		Dim Cl0 = Lift_Coef(I - 1, 0) - Alpha(I - 1, 0) * (Lift_Coef(I, 0) - Lift_Coef(I - 1, 0)) / (Alpha(I, 0) - Alpha(I - 1, 0))
		Assert.InRange(Cl0, 0.35, 0.45)
	End Sub

	<Fact>
	Public Sub ReopenShowsTheSettingsAndCancelKeepsThem()
		Dim Y0 = Generate0012()
		Modify(AddressOf FourDigit2At40)
		Dim Y1 = Ordinates()
		Dim Shown As String = "", Base As Double() = Nothing
		Modify(Sub(f)
			' Concatenating the Booleans and bar values gives, for example, "TrueFalse200400".
			Shown = f.FourDigit.Checked & f.Frame3.Enabled & f.MaxMean_Bar.Value & f.MaxMeanPos_Bar.Value
			' No camber gives back the section the modification was added to.
			Driver.Scroll(f.MaxMean_Bar, 0)
			Base = Ordinates()
			f.SixDigit.PerformClick()
			Driver.Scroll(f.Design_Lift1_Bar, 400)
			' Cancel must undo both the live preview and the switch to six-digit, leaving the
			' earlier section and its stored settings unchanged.
			f.Cancel.PerformClick()
		End Sub)
		Assert.Equal("TrueFalse200400", Shown)
		For I = 0 To Y0.Length - 1
			Assert.Equal(Y0(I), Base(I), 12)
		Next
		Assert.Equal(Y1, Ordinates())
		Assert.Equal("NACA 0012 mean line 2.00 at 40.0", Header(0))
		Assert.Equal("NACA 0012", Original_Name_Mod(0))
		Assert.True(Mod_Creation_Flag(0) And Not Six_Digit_Mod(0))
		Assert.Equal(0.0, Design_Cl_Mod(1, 0))
		Assert.Equal(40.0, MaxMeanPosition_Mod(1, 0))
	End Sub
End Class
