Option Strict Off
Option Explicit On

<Collection("Program")>
Public Class Naca6Tests
	' Half-thickness over chord of the current section at x/c, from its upper and lower surfaces.
	Private Shared Function HalfThickness(ByVal XC As Double) As Double
		Dim N As Integer = Foil_Data_Count(Airfoil)
		Dim Surface(1) As Double
		For I As Integer = 1 To N - 1
			Dim X1 = Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil) + 0.5, X2 = Air_Foil_Data_X(I + 1, Airfoil) / Chord(Airfoil) + 0.5
			' A product of zero or less means XC lies within the segment. X1 <> X2 avoids dividing
			' by zero. A segment running toward smaller x stores into Surface(0), and a later
			' crossing overwrites an earlier one.
			If (X1 - XC) * (X2 - XC) <= 0 And X1 <> X2 Then
				Surface(If(X2 < X1, 0, 1)) = (Air_Foil_Data_Y(I, Airfoil) + (Air_Foil_Data_Y(I + 1, Airfoil) - Air_Foil_Data_Y(I, Airfoil)) * (XC - X1) / (X2 - X1)) / Chord(Airfoil)
			End If
		Next
		' For example, a surface 1 value of 0.06 and a surface 0 value of -0.06 give 0.06.
		Return (Surface(1) - Surface(0)) / 2
	End Function

	Private Shared Sub Create(ByVal Series As String, ByVal Thickness As Integer)
		Driver.OnForm("frmNACAGenerate6", Sub(F)
			Dim Dialog = CType(F, frmNACAGenerate6)
			' Find searches nested controls and locates the radio button named by Series.
			CType(Dialog.Controls.Find(Series, True)(0), RadioButton).PerformClick()
			' A thickness of 0 leaves the bar where it already is.
			If Thickness > 0 Then Driver.Scroll(Dialog.Thickness_Bar, Thickness)
			Dialog.UpdateCalcs.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate6.PerformClick())
	End Sub

	<Fact>
	Public Sub SixSeriesSectionsTakeTheirThicknessFromTheTables()
		Driver.Start()
		Create("NACA63", 120)
		Assert.Equal("NACA 63-012", Header(Airfoil))
		Assert.InRange(HalfThickness(0.35), 0.0595, 0.0605)

		Create("NACA63", 130)
		Assert.InRange(HalfThickness(0.35), 0.061, 0.074)

		Create("NACA67", 0)
		Assert.StartsWith("NACA 67-", Header(Airfoil))
		' The bar isn't moved here. The largest half-thickness over x/c from 0.01 to 0.99 is
		' checked.
		Assert.InRange(Enumerable.Range(1, 99).Max(Function(I) HalfThickness(I / 100)), 0.074, 0.076)

		' Cancel leaves the section, its name and its file name as they were.
		Dim Before = Header(Airfoil) & "|" & Data_File(Airfoil)
		Driver.OnForm("frmNACAGenerate6", Sub(F)
			CType(F, frmNACAGenerate6).NACA63.PerformClick()
			' Choosing another series and then cancelling must change nothing.
			CType(F, frmNACAGenerate6).Cancel.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuNACAGenerate6.PerformClick())
		Assert.Equal(Before, Header(Airfoil) & "|" & Data_File(Airfoil))
	End Sub
End Class
