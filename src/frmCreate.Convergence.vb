Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Management
Partial Friend Class frmCreate
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Drives the Equation_14 residual toward zero by moving one slope: Slope(6) when symmetric or
	''' mnuUpper is checked, otherwise Slope(7). Each pass rebuilds V and P first, because
	''' Equation_14 reads P.
	''' </summary>
	Sub Converge_Equation14_Front()
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler
		
		Dim Loop_Error As Double
		Dim Counter As Integer
		Dim I As Integer
		
		I = 1
		
		Loop_Error = 1
		Do Until (System.Math.Abs(Loop_Error) <= 0.00000000001) Or I >= 50
			
			Call Velocity_Profile()
			
			For Counter = 1 To Foil_Data_Count(Airfoil)
				'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				P(Counter) = P_Function(Counter)
				' Leaves as soon as the flag is set, so Equation_14 never sees a partly rebuilt P.
				If frmCreateErrorFlag = True Then GoTo ErrorHandler
			Next Counter
			
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error = Equation_14(P)
			
			' The symmetric step is half the upper-side step: 0.25 against 0.5 per unit of
			' Loop_Error.
			If Symmetric_Create_Option = True Then
				'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Slope(6,Airfoil) = Slope(6,Airfoil) - 0.25*Loop_Error
				
				If Slope(6,Airfoil) < Slope(5,Airfoil) Or Slope(6,Airfoil)/Degree > 72.95 Then
					' Below Slope(5) the step is mostly undone, 0.24 of the 0.25, leaving a net
					' move of -0.01*Loop_Error. Example: Loop_Error 0.2 moves Slope(6) by -0.05,
					' then back by 0.048, net -0.002.
					If Slope(6,Airfoil) < Slope(5,Airfoil) Then
						
						'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						Slope(6,Airfoil) = Slope(6,Airfoil) + 0.24*Loop_Error
						
						' Runs from 5 down to 1 so each slope is compared with its already
						' corrected neighbour. After it, Slope(1) to Slope(6) never decrease with
						' index.
						For Counter = 5 To 1 Step -1
							If Slope(Counter,Airfoil) > Slope(Counter + 1,Airfoil) Then
								Slope(Counter,Airfoil) = Slope(Counter + 1,Airfoil)
							End If
						Next Counter
					Else
						Slope(6,Airfoil) = 72.95*Degree
					End If
				End If
				
				Call Symmetric_Option_Selected()
				
			Else
				
				If mnuUpper.Checked = True Then
					'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Slope(6,Airfoil) = Slope(6,Airfoil) - 0.5*Loop_Error
					
					If Slope(6,Airfoil) < Slope(5,Airfoil) Or Slope(6,Airfoil)/Degree > 72.95 Then
						' Same guard with 0.49 of 0.5. For Loop_Error 0.2 that is -0.1, then
						' +0.098, net -0.002.
						If Slope(6,Airfoil) < Slope(5,Airfoil) Then
							
							'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Slope(6,Airfoil) = Slope(6,Airfoil) + 0.49*Loop_Error
							
							For Counter = 5 To 1 Step -1
								If Slope(Counter,Airfoil) > Slope(Counter + 1,Airfoil) Then
									Slope(Counter,Airfoil) = Slope(Counter + 1,Airfoil)
								End If
							Next Counter
						Else
							Slope(6,Airfoil) = 72.95*Degree
						End If
					End If
				Else
					'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Slope(7,Airfoil) = Slope(7,Airfoil) + 0.5*Loop_Error
					
					If Slope(7,Airfoil) > Slope(8,Airfoil) Or Slope(7,Airfoil)/Degree < - 72.95 Then
						' Slope(7) moves with the opposite sign, and its limits mirror the upper
						' ones: not above Slope(8) and not below -72.95*Degree.
						If Slope(7,Airfoil) > Slope(8,Airfoil) Then
							
							'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							Slope(7,Airfoil) = Slope(7,Airfoil) - 0.49*Loop_Error
							
							' Ascending order, so each of slopes 8 to 12 is raised to at least its
							' corrected predecessor.
							For Counter = 8 To 12
								If Slope(Counter,Airfoil) < Slope(Counter - 1,Airfoil) Then
									Slope(Counter,Airfoil) = Slope(Counter - 1,Airfoil)
								End If
							Next Counter
						Else
							Slope(7,Airfoil) = - 72.95*Degree
						End If
					End If
				End If
			End If
			
			I = I + 1
		Loop 
		
		Exit Sub
		
ErrorHandler: 
		
		Call CreateErrorRestore()
		
	End Sub
	
	''' <summary>
	''' Secant iteration on End_V against the Equation_14 residual. The first step assumes a unit
	''' slope and subtracts the residual. Later steps extrapolate the last two (End_V, residual)
	''' pairs to zero, for at most 19 passes.
	''' </summary>
	Sub Converge_Equation14_End()
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler
		
		Dim Loop_Error_1 As Double
		Dim Loop_Error_2 As Double
		Dim Loop_Error_Change As Double
		Dim End_V_Change As Double
		Dim End_V_Old As Double
		Dim End_V_New As Double
		Dim Counter As Integer
		Dim I As Integer
		
		I = 1
		
		Call Velocity_Profile()
		For Counter = 1 To Foil_Data_Count(Airfoil)
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			P(Counter) = P_Function(Counter)
			If frmCreateErrorFlag = True Then GoTo ErrorHandler
		Next Counter
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error_2 = Equation_14(P)
		' End_V_Old pairs with Loop_Error_2, and End_V_New with the residual computed on the next
		' pass. The swaps at the end of the loop keep that pairing.
		End_V_Old = End_V(Airfoil)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		End_V(Airfoil) = End_V(Airfoil) - Loop_Error_2
		
		End_V_New = End_V(Airfoil)
		
		Do Until System.Math.Abs(Loop_Error_2) <= 0.000000000001 Or I >= 20
			
			Call Velocity_Profile()
			
			For Counter = 1 To Foil_Data_Count(Airfoil)
				'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				P(Counter) = P_Function(Counter)
				If frmCreateErrorFlag = True Then GoTo ErrorHandler
			Next Counter
			
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_1 = Equation_14(P)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_Change = Loop_Error_1 - Loop_Error_2
			
			' If the residual did not change, the secant ratio is undefined and End_V is left as
			' it is.
			If System.Math.Abs(Loop_Error_Change) > 1.0E-20 Then
				
				' Example: End_V 1.0 gives residual 0.2 and End_V 0.8 gives 0.05. Then
				' End_V_Change is -0.2/-0.15 = 1.333 and the next End_V is 1.0 - 1.333*0.2 =
				' 0.733.
				End_V_Change = (End_V_New - End_V_Old)/Loop_Error_Change
				
				'UPGRADE_WARNING: Couldn't resolve default property of object End_V_Change. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				End_V(Airfoil) = End_V_Old - End_V_Change*Loop_Error_2
				
			End If
			
			'UPGRADE_WARNING: Couldn't resolve default property of object End_V_Old. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object End_V_New. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			End_V_Old = End_V_New
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_2 = Loop_Error_1
			
			' Read after the update, so it pairs with the residual the next pass produces.
			End_V_New = End_V(Airfoil)
			
			I = I + 1
		Loop 
		
		Exit Sub
		
ErrorHandler: 
		
		Call CreateErrorRestore()
		
	End Sub
	
	''' <summary>
	''' Same secant scheme, applied to Top_Pressure_Recovery when mnuUpper is checked and to
	''' Bottom_Pressure_Recovery otherwise. The first guess adds the residual on top and subtracts
	''' it on the bottom. Later steps use the measured ratio, which carries the sign for either
	''' side.
	''' </summary>
	Sub Converge_Equation15()
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler
		
		Dim Loop_Error_1 As Double
		Dim Loop_Error_2 As Double
		Dim Loop_Error_Change As Double
		Dim Pressure_Recovery_Change As Double
		Dim Pressure_Recovery_Old As Double
		Dim Pressure_Recovery_New As Double
		Dim Counter As Integer
		Dim I As Integer
		
		I = 1
		
		Call Velocity_Profile()
		
		For Counter = 1 To Foil_Data_Count(Airfoil)
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			P(Counter) = P_Function(Counter)
			If frmCreateErrorFlag = True Then GoTo ErrorHandler
		Next Counter
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error_2 = Equation_15(P)
		
		If mnuUpper.Checked = True Then
			
			Pressure_Recovery_Old = Top_Pressure_Recovery(Airfoil)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Top_Pressure_Recovery(Airfoil) = Top_Pressure_Recovery(Airfoil) + Loop_Error_2
			
			Pressure_Recovery_New = Top_Pressure_Recovery(Airfoil)
			
		Else
			
			Pressure_Recovery_Old = Bottom_Pressure_Recovery(Airfoil)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Bottom_Pressure_Recovery(Airfoil) = Bottom_Pressure_Recovery(Airfoil) - Loop_Error_2
			
			Pressure_Recovery_New = Bottom_Pressure_Recovery(Airfoil)
			
		End If
		
		Do Until System.Math.Abs(Loop_Error_2) <= 0.000000000001 Or I >= 20
			
			Call Velocity_Profile()
			
			For Counter = 1 To Foil_Data_Count(Airfoil)
				'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				P(Counter) = P_Function(Counter)
				If frmCreateErrorFlag = True Then GoTo ErrorHandler
			Next Counter
			
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_1 = Equation_15(P)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_Change = Loop_Error_1 - Loop_Error_2
			
			If System.Math.Abs(Loop_Error_Change) > 1.0E-20 Then
				
				Pressure_Recovery_Change = (Pressure_Recovery_New - Pressure_Recovery_Old)/Loop_Error_Change
				
				If mnuUpper.Checked = True Then
					'UPGRADE_WARNING: Couldn't resolve default property of object Pressure_Recovery_Change. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Top_Pressure_Recovery(Airfoil) = Pressure_Recovery_Old - Pressure_Recovery_Change*Loop_Error_2
				Else
					'UPGRADE_WARNING: Couldn't resolve default property of object Pressure_Recovery_Change. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					Bottom_Pressure_Recovery(Airfoil) = Pressure_Recovery_Old - Pressure_Recovery_Change*Loop_Error_2
				End If
				
			End If
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Pressure_Recovery_Old. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object Pressure_Recovery_New. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Pressure_Recovery_Old = Pressure_Recovery_New
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error_2 = Loop_Error_1
			
			If mnuUpper.Checked = True Then
				Pressure_Recovery_New = Top_Pressure_Recovery(Airfoil)
			Else
				Pressure_Recovery_New = Bottom_Pressure_Recovery(Airfoil)
			End If
			
			I = I + 1
		Loop 
		
		Exit Sub
		
ErrorHandler: 
		
		Call CreateErrorRestore()
		
	End Sub
	
	''' <summary>
	''' Builds a fresh profile and evaluates Equations 13, 14 and 15. Returns one absolute residual
	''' in Loop_Error and its equation number in Convergence_Loop.
	''' </summary>
	Sub Convergence_Loop_Error(ByRef Loop_Error As Double, ByRef Convergence_Loop As Integer)
		
		Dim Equation_Result As Double
		Dim Loop_Error_1 As Double
		Dim Loop_Error_2 As Double
		Dim Loop_Error_3 As Double
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler
		
		Call Velocity_Profile()
		
		Dim Counter As Integer
		For Counter = 1 To Foil_Data_Count(Airfoil)
			'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			P(Counter) = P_Function(Counter)
			If frmCreateErrorFlag = True Then GoTo ErrorHandler
		Next Counter
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Equation_Result = Equation_13(P)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Equation_Result. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error_1 = System.Math.Abs(Equation_Result)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Equation_Result = Equation_14(P)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Equation_Result. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error_2 = System.Math.Abs(Equation_Result)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Equation_Result = Equation_15(P)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Equation_Result. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error_3 = System.Math.Abs(Equation_Result)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Loop_Error = Loop_Error_1
		Convergence_Loop = 13
		' 13 is the default and wins ties. 14 replaces it when larger. 15 then replaces whichever
		' is held when its residual is larger still.
		If Loop_Error_2 > Loop_Error Then
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error = Loop_Error_2
			Convergence_Loop = 14
		End If
		
		If Loop_Error_3 > Loop_Error Then
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Loop_Error. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Loop_Error = Loop_Error_3
			Convergence_Loop = 15
			
		End If
		
		
		Exit Sub
		
ErrorHandler: 
		
		Call CreateErrorRestore()
		
	End Sub
	
	''' <summary>
	''' Repeatedly corrects the single equation named by Convergence_Loop_Error, then measures
	''' again. It stops after 99 corrections or once the chosen residual is at most 1E-12.
	''' </summary>
	Sub Satisfy_Convergence()
		
		Dim Convergence_Loop As Integer
		Dim Loop_Error As Double
		Dim I As Integer
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Convergence_Loop_Error(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler
		
		I = 1
		
		Call Convergence_Loop_Error(Loop_Error,Convergence_Loop)
		
		Do Until Loop_Error <= 0.000000000001 Or I >= 100
			
			If Convergence_Loop = 13 Then
				
				Call Converge_Equation13()
				
			End If
			
			If Convergence_Loop = 14 Then
				
				' Equation 14 moves slopes unless TrailingEdgeAdjust_Option selects adjusting
				' End_V.
				If TrailingEdgeAdjust_Option = False Then
					
					Call Converge_Equation14_Front()
					
				Else
					
					Call Converge_Equation14_End()
					
				End If
				
			End If
			
			If Convergence_Loop = 15 Then
				
				Call Converge_Equation15()
				
			End If
			
			I = I + 1
			
			Call Convergence_Loop_Error(Loop_Error,Convergence_Loop)
			
		Loop 
		
		' A full regeneration happens only with ContinuousDisplay_Option. Otherwise only V is
		' rebuilt and drawn, after Symmetric_Option_Selected so the profile uses its result.
		If ContinuousDisplay_Option = True Then
			
			Call Create_Airfoil()
			
		Else
			
			If Symmetric_Create_Option = True Then
				Call Symmetric_Option_Selected()
			End If
			
			Call Velocity_Profile()
			
			Call Velocity_Draw()
			
		End If
		
		Exit Sub
		
ErrorHandler: 
		
		' Errors here save all creation parameters under this routine's name instead of restoring.
		Call Me.SaveAllCreationParametersOnError("Satisfy_Convergence")
		
	End Sub
	
	
	''' <summary>
	''' Fills V over all circle points in two halves. Forward from point 1: a two-knot clamped
	''' spline from End_V to Top_Pressure_Recovery at Theta_Slope(1), segments up to Theta_Slope(2)
	''' through Theta_Slope(6), then the Slope(6) segment. Backward from the last point, mirrored: a
	''' spline down to Theta_Slope(12), segments down through Theta_Slope(7), then the Slope(7)
	''' segment. A segment is empty unless Theta_Slope grows with its index.
	''' </summary>
	Sub Velocity_Profile()
		
		Dim V_Factor As Double
		Dim Term_V As Double
		Dim Slope_Next As Double
		Dim Slope_End As Double
		Dim V_Count As Integer
		Dim Counter As Integer
		
		On Error GoTo ErrorHandler
		
		Slope_Next = End_Slope_Top(Airfoil)
		
		'Clamped_Spline_Coefficients
		Spline_X(1) = Circle_Theta(1)
		Spline_Y(1) = End_V(Airfoil)
		'UPGRADE_WARNING: Couldn't resolve default property of object Top_Pressure_Recovery_Slope(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Slope_End = Top_Pressure_Recovery_Slope(Airfoil)
		Spline_X(2) = Circle_Theta(Theta_Slope(1,Airfoil))
		Spline_Y(2) = Top_Pressure_Recovery(Airfoil)
		
		' This replaces Spline_X and Spline_Y entries 1 and 2, and the spline must be evaluated
		' before the backward spline replaces it.
		Call Form1.Clamped_Spline_Coefficients(2,Slope_Next,Slope_End)
		
		V_Count = 1
		
		Do Until V_Count > Theta_Slope(1,Airfoil)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			V(V_Count) = Form1.Spline_Fit(2,Circle_Theta(V_Count))
			
			V_Count = V_Count + 1
		Loop 
		
		For Counter = 1 To 5
			
			' V_Factor makes each new segment pass through the last value of the previous one, so
			' V is continuous at every Theta_Slope joint. Example: V there 1.2 and cosine ratio
			' there 0.8 give V_Factor 1.5.
			V_Factor = V(V_Count - 1)/(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count - 1)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count - 1)/2 - Slope(Counter,Airfoil))))
			
			Do Until V_Count > Theta_Slope(Counter + 1,Airfoil)
				
				'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				V(V_Count) = V_Factor*(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Slope(Counter,Airfoil))))
				
				V_Count = V_Count + 1
			Loop 
		Next Counter
		
		V_Factor = V(V_Count - 1)/(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count - 1)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count - 1)/2 - Slope(6,Airfoil))))
		
		' The Slope(6) segment runs until Circle_Theta/2 - Alpha_Zero passes π/2, where the
		' numerator cosine reaches zero. The backward half fills the rest.
		Do Until Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil) > PI/2
			
			'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			V(V_Count) = V_Factor*(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Slope(6,Airfoil))))
			
			V_Count = V_Count + 1
		Loop 
		
		Slope_Next = Bottom_Pressure_Recovery_Slope(Airfoil)
		
		'Clamped_Spline_Coefficients
		Spline_X(1) = Circle_Theta(Theta_Slope(12,Airfoil))
		'UPGRADE_WARNING: Couldn't resolve default property of object Bottom_Pressure_Recovery_Slope(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Spline_Y(1) = Bottom_Pressure_Recovery(Airfoil)
		'UPGRADE_WARNING: Couldn't resolve default property of object End_Slope_Bottom(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Slope_End = End_Slope_Bottom(Airfoil)
		Spline_X(2) = Circle_Theta(Foil_Data_Count(Airfoil))
		Spline_Y(2) = End_V(Airfoil)
		
		Call Form1.Clamped_Spline_Coefficients(2,Slope_Next,Slope_End)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		V_Count = Foil_Data_Count(Airfoil)
		
		Do Until V_Count < Theta_Slope(12,Airfoil)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			V(V_Count) = Form1.Spline_Fit(2,Circle_Theta(V_Count))
			
			V_Count = V_Count - 1
		Loop 
		
		' Each backward segment is anchored at V(V_Count + 1), the point just filled on its later
		' side.
		For Counter = 12 To 8 Step - 1
			
			'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			V_Factor = V(V_Count + 1)/(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count + 1)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count + 1)/2 - Slope(Counter,Airfoil))))
			
			Do Until V_Count < Theta_Slope(Counter - 1,Airfoil)
				
				V(V_Count) = V_Factor*(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Slope(Counter,Airfoil))))
				
				V_Count = V_Count - 1
			Loop 
			
		Next Counter
		
		'UPGRADE_WARNING: Couldn't resolve default property of object V_Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		V_Factor = V(V_Count + 1)/(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count + 1)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count + 1)/2 - Slope(7,Airfoil))))
		
		Do Until Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil) < PI/2
			
			V(V_Count) = V_Factor*(System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Alpha_Zero(Airfoil)))/System.Math.Abs(System.Math.Cos(Circle_Theta(V_Count)/2 - Slope(7,Airfoil))))
			
			V_Count = V_Count - 1
		Loop 
		
		Exit Sub
		
ErrorHandler: 
		
		' The answer chooses between Restore_Parameters and mnuFileOpen_Click; the profile is not
		' rebuilt here.
		If MsgBox("An error occurred in the generation of a velocity profile." & Chr(13) & Chr(10) & "Attempt to restore to parameters to the last good airfoil?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Retry Then
			
			Call Restore_Parameters()
			
		Else
			
			Call mnuFileOpen_Click(mnuFileOpen, New System.EventArgs())
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Turns the current velocity distribution into surface coordinates. It builds P at every point
	''' and splines P over Circle_Theta. A circulation integral per point gives dX_dTheta and
	''' dY_dTheta, which are integrated, normalised to unit chord, closed at the trailing edge and
	''' stored scaled by Chord. A set frmCreateErrorFlag leads to CreateErrorRestore; runtime errors
	''' save the creation parameters instead.
	''' </summary>
	Private Sub Generate_Airfoil()

		Dim Temporary_Array(91) As Double

		'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object X_Data(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error GoTo ErrorHandler2

		Dim Counter As Integer
		Dim Theta_Temp_Start As Double
		Dim Temp_dX As Double
		'UPGRADE_WARNING: Double has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim dX_dTheta_Count As Double
		Dim Integrate_Counter As Integer
		Dim dY_dTheta_1 As Double
		Dim dY_dTheta_2 As Double
		Dim dY_dTheta_Temp As Double
		Dim dY_dTheta_Average As Double
		Dim dX_dTheta_1 As Double
		Dim dX_dTheta_2 As Double
		Dim dX_dTheta_Temp As Double
		Dim dX_dTheta_Average As Double
		Dim Counter_2 As Integer
		Dim Circle_Join_Temp As Double
		Dim Circle_Join As Integer
		Dim X_Lt As Double
		Dim Y_Lt As Double
		Dim X_R As Double
		Dim Theta_Step As Double
		Dim Theta_Temp As Double
		Dim Circulation_Integral As Double
		Dim Circulation_Term As Double
		Dim Q_Angle As Double
		Dim Integrate As Integer
		Dim Term_V As Double

		Counter = 1

		Do Until Counter > Foil_Data_Count(Airfoil)
			'UPGRADE_WARNING: Couldn't resolve default property of object P_Function(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			P(Counter) = P_Function(Counter)
			If frmCreateErrorFlag = True Then GoTo ErrorHandler
			Counter = Counter + 1
		Loop 
		
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object Spline_Y(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object Circle_Theta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		'UPGRADE_WARNING: Couldn't resolve default property of object Spline_X(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		
		For Counter = 1 To Foil_Data_Count(Airfoil)
			
			'UPGRADE_WARNING: Couldn't resolve default property of object Spline_X(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Spline_X(Counter) = Circle_Theta(Counter)
			'UPGRADE_WARNING: Couldn't resolve default property of object Spline_Y(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Spline_Y(Counter) = P(Counter)
			
		Next Counter

		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_1 = (P(2) - P(1)) / dTheta
		'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_2 = (P(Foil_Data_Count(Airfoil)) - P(Foil_Data_Count(Airfoil) - 1)) / dTheta

		' End slopes are one-sided differences of P over dTheta. Spline_X and Spline_Y are shared
		' with Velocity_Profile, which overwrites entries 1 and 2, so it must not run between this
		' call and the last Form1.Spline_Fit below.
		Call Form1.Clamped_Spline_Coefficients(Foil_Data_Count(Airfoil), dY_dTheta_1, dY_dTheta_2)

		' The Degree/10 sample step for every integrand table. The name is reused later for the
		' leading-edge X.
		Theta_Temp_Start = Degree / 10

		Counter = 1

		' Counter advances by Foil_Data_Count - 1, so this loop runs only for the first and the
		' last point. Both use the same integrand angles and differ only in the divisor tan((θ -
		' Circle_Theta(Counter))/2). P(1) and the last point are not entered in this table.
		Do Until Counter >= Foil_Data_Count(Airfoil) + 1
			
			Theta_Temp = Theta_Temp_Start
			Counter_2 = 1
			Integrate_Counter = 1
			
			Do 
				
				Term_V = Form1.Spline_Fit(Foil_Data_Count(Airfoil), Theta_Temp)
				Q_Angle = System.Math.Tan((Theta_Temp - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = Term_V / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Theta_Temp
				
				Theta_Temp = Theta_Temp + Theta_Temp_Start
				Counter_2 = Counter_2 + 1
				
				Integrate_Counter = Integrate_Counter + 1
			Loop Until Integrate_Counter >= 21

			' Entries 21 to 109 take P of points 2 to 90. The offset 19 is the 20 leading spline
			' samples minus the one point they stand in for. With the 20 trailing samples the
			' table holds 20 + 89 + 20 = 129 entries.
			Do Until Counter_2 >= 110

				Q_Angle = System.Math.Tan((Circle_Theta(Counter_2 - 19) - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = P(Counter_2 - 19) / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Circle_Theta(Counter_2 - 19)
				
				Counter_2 = Counter_2 + 1
				
			Loop 

			Theta_Temp = Circle_Theta(Counter_2 - 20) + 2 * Degree

			Integrate_Counter = 1

			Do 
				
				Term_V = Form1.Spline_Fit(Foil_Data_Count(Airfoil), Theta_Temp)
				Q_Angle = System.Math.Tan((Theta_Temp - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = Term_V / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Theta_Temp
				
				Theta_Temp = Theta_Temp + Theta_Temp_Start
				Counter_2 = Counter_2 + 1
				
				Integrate_Counter = Integrate_Counter + 1
			Loop Until Integrate_Counter >= 21

			' 129 must equal the number of entries just written to Q_Temp and Angle_Temp. The
			' indices above are fixed numbers, not derived from Foil_Data_Count, so a different
			' point count or sample count means recounting this.
			Integrate = 129

			'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Integral. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call Spline_Integration(Integrate, Circulation_Integral)

			Circulation_Integral = Circulation_Integral / (2 * PI)
			'UPGRADE_WARNING: Couldn't resolve default property of object V(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Circulation_Term = - 4 * System.Math.Sin(Circle_Theta(Counter) / 2) * System.Math.Abs(System.Math.Cos(Circle_Theta(Counter) / 2 - Alpha_Zero(Airfoil))) / System.Math.Abs(V(Counter))

			' The rate's size comes from Circulation_Term and its direction from half the circle
			' angle plus the integral correction.
			Theta_Temp = Circle_Theta(Counter) / 2 + Circulation_Integral

			Term_V = Theta_Temp
			'UPGRADE_WARNING: Couldn't resolve default property of object dX_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			dX_dTheta(Counter) = Circulation_Term * System.Math.Cos(Term_V)
			'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			dY_dTheta(Counter) = Circulation_Term * System.Math.Sin(Term_V)
			
			Counter = Counter + Foil_Data_Count(Airfoil) - 1
		Loop 

		Counter = 2

		' Interior points 2 to Foil_Data_Count - 1. The table holds P before the point, 40 spline
		' samples around it, then P after it.
		Do Until Counter > Foil_Data_Count(Airfoil) - 1
			
			Counter_2 = 1
			
			Do Until Counter_2 >= Counter
					Q_Angle = System.Math.Tan((Circle_Theta(Counter_2) - Circle_Theta(Counter)) / 2)
					Q_Temp(Counter_2) = P(Counter_2) / Q_Angle
					Angle_Temp(Counter_2) = Circle_Theta(Counter_2)
					Counter_2 = Counter_2 + 1
			Loop 

			' The 40 samples straddle this point's own angle in Degree/10 steps, from 2*Degree
			' below it to 2*Degree above. The angle itself is skipped, because there tan((θ -
			' Circle_Theta(Counter))/2) is zero. For a point at 40*Degree the samples run 38.0 to
			' 39.9 and 40.1 to 42.0 (times Degree).
			Theta_Temp = Circle_Theta(Counter_2) - 2 * Degree

			Integrate_Counter = 1

			Do 
				
				Term_V = Form1.Spline_Fit(Foil_Data_Count(Airfoil), Theta_Temp)
				Q_Angle = System.Math.Tan((Theta_Temp - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = Term_V / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Theta_Temp
				
				Theta_Temp = Theta_Temp + Theta_Temp_Start
				Counter_2 = Counter_2 + 1
				
				Integrate_Counter = Integrate_Counter + 1
			Loop Until Integrate_Counter >= 21

			' After the first 20 samples Theta_Temp sits exactly on Circle_Theta(Counter), and
			' this step moves past it.
			Theta_Temp = Theta_Temp + Theta_Temp_Start

			Integrate_Counter = 1

			Do 
				
				Term_V = Form1.Spline_Fit(Foil_Data_Count(Airfoil), Theta_Temp)
				Q_Angle = System.Math.Tan((Theta_Temp - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = Term_V / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Theta_Temp
				
				Theta_Temp = Theta_Temp + Theta_Temp_Start
				Counter_2 = Counter_2 + 1
				
				Integrate_Counter = Integrate_Counter + 1
			Loop Until Integrate_Counter >= 21
			
			' Entries from Counter + 40 to 130 take P of points Counter + 1 to 91. The offset 39
			' is the 40 spline samples minus the one point they stand in for. The table is
			' therefore always 130 long: for Counter 10 it holds 9 points, 40 samples and 81
			' points.
			Do Until Counter_2 >= 131

				Q_Angle = System.Math.Tan((Circle_Theta(Counter_2 - 39) - Circle_Theta(Counter)) / 2)
				'UPGRADE_WARNING: Couldn't resolve default property of object P(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Q_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Q_Temp(Counter_2) = P(Counter_2 - 39) / Q_Angle
				'UPGRADE_WARNING: Couldn't resolve default property of object Angle_Temp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Angle_Temp(Counter_2) = Circle_Theta(Counter_2 - 39)
				
				Counter_2 = Counter_2 + 1
				
			Loop 

			' 130 is the interior table length: (Counter - 1) points, 40 samples and (91 -
			' Counter) points.
			Integrate = 130

			'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Integral. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Call Spline_Integration(Integrate, Circulation_Integral)

			' Where |V(Counter)| is below 1E-6, the branch that follows does not divide by |V|. It
			' uses a five-point one-sided difference of V, reading back to V(Counter - 4). Only
			' its absolute value is used, so the direction of the difference does not matter.
			Circulation_Integral = Circulation_Integral / (2 * PI)

			'UPGRADE_WARNING: Couldn't resolve default property of object V(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			If System.Math.Abs(V(Counter)) < 0.000001 Then
				
				'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object V(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				dY_dTheta_2 = (- 25 * V(Counter) + 48 * V(Counter - 1) - 36 * V(Counter - 2) + 16 * V(Counter - 3) - 3 * V(Counter - 4)) / (12 * dTheta)
				'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta_2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Circulation_Term = - 2 * (System.Math.Cos(Circle_Theta(Counter) / 2) * System.Math.Abs(System.Math.Cos(Circle_Theta(Counter) / 2 - Alpha_Zero(Airfoil))) + System.Math.Sin(Circle_Theta(Counter) / 2) * System.Math.Abs(System.Math.Sin(Circle_Theta(Counter) / 2 - Alpha_Zero(Airfoil)))) / System.Math.Abs(dY_dTheta_2)

				' In this branch the rate is turned a quarter turn: dX takes -sin and dY takes cos
				' of the same angle the other branch uses with cos and sin.
				Theta_Temp = Circle_Theta(Counter) / 2 + Circulation_Integral

				Term_V = Theta_Temp
				'UPGRADE_WARNING: Couldn't resolve default property of object dX_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Term_V. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				dX_dTheta(Counter) = - Circulation_Term * System.Math.Sin(Term_V)
				'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Term_V. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				dY_dTheta(Counter) = Circulation_Term * System.Math.Cos(Term_V)
				
			Else

				'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				Circulation_Term = - 4 * System.Math.Sin(Circle_Theta(Counter) / 2) * System.Math.Abs(System.Math.Cos(Circle_Theta(Counter) / 2 - Alpha_Zero(Airfoil))) / System.Math.Abs(V(Counter))

				Theta_Temp = Circle_Theta(Counter) / 2 + Circulation_Integral

				Term_V = Theta_Temp
				'UPGRADE_WARNING: Couldn't resolve default property of object dX_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				dX_dTheta(Counter) = Circulation_Term * System.Math.Cos(Term_V)
				'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				'UPGRADE_WARNING: Couldn't resolve default property of object Circulation_Term. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				dY_dTheta(Counter) = Circulation_Term * System.Math.Sin(Term_V)
			End If
			
			Counter = Counter + 1
		Loop 

		'UPGRADE_WARNING: Couldn't resolve default property of object dX_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_1 = (dX_dTheta(2) - dX_dTheta(1)) / dTheta
		'UPGRADE_WARNING: Couldn't resolve default property of object dX_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_2 = (dX_dTheta(Foil_Data_Count(Airfoil)) - dX_dTheta(Foil_Data_Count(Airfoil) - 1)) / dTheta

		' The end slopes here are one-sided differences of dX_dTheta, held in the dY_dTheta_1 and
		' dY_dTheta_2 names as scratch. The spline is built under its own name so the loop below
		' can evaluate both named splines side by side.
		Call Clamped_Spline_Coefficients_Create(Foil_Data_Count(Airfoil), dY_dTheta_1, dY_dTheta_2, "dX_dTheta")

		'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_1 = (dY_dTheta(2) - dY_dTheta(1)) / dTheta
		'UPGRADE_WARNING: Couldn't resolve default property of object dY_dTheta(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		dY_dTheta_2 = (dY_dTheta(Foil_Data_Count(Airfoil)) - dY_dTheta(Foil_Data_Count(Airfoil) - 1)) / dTheta

		Call Clamped_Spline_Coefficients_Create(Foil_Data_Count(Airfoil), dY_dTheta_1, dY_dTheta_2, "dY_dTheta")

		dX_dTheta_Average = 0
		dY_dTheta_Average = 0

		Counter = 1

		Do Until Counter > Foil_Data_Count(Airfoil)
			
			dX_dTheta_Average = dX_dTheta_Average + dX_dTheta(Counter)
			dY_dTheta_Average = dY_dTheta_Average + dY_dTheta(Counter)
			
			Counter = Counter + 1
		Loop 

		' Both sums run over all Foil_Data_Count points and are divided by Foil_Data_Count - 1,
		' the number of dTheta intervals. Subtracting these mean rates in the integration below
		' takes out the net drift, so the outline ends close to where it starts.
		dX_dTheta_Average = dX_dTheta_Average / (Foil_Data_Count(Airfoil) - 1)
		dY_dTheta_Average = dY_dTheta_Average / (Foil_Data_Count(Airfoil) - 1)

		' Each dTheta interval is integrated in 20 trapezoid steps of dTheta/20 on the two named
		' splines. The running angle starts at 0 and the outline starts at (1, 0).
		Circle_Join_Temp = 0
		Theta_Step = dTheta / 20
		X_Data(1) = 1
		Y_Data(1) = 0
		X_Lt = X_Data(1)
		Y_Lt = Y_Data(1)
		' These carry the previous sample's rates from one interval to the next. They start from
		' point 1's stored values, not from a spline evaluation.
		dX_dTheta_1 = dX_dTheta(1)
		dY_dTheta_1 = dY_dTheta(1)

		Counter = 2

		Do Until Counter > Foil_Data_Count(Airfoil)
			
			Counter_2 = 1
			
			Do 
				
				Circle_Join_Temp = Circle_Join_Temp + Theta_Step

				dX_dTheta_2 = Spline_Fit_Create(Foil_Data_Count(Airfoil), Circle_Join_Temp, "dX_dTheta")
				dY_dTheta_2 = Spline_Fit_Create(Foil_Data_Count(Airfoil), Circle_Join_Temp, "dY_dTheta")
				
				dX_dTheta_Temp = (dX_dTheta_1 + dX_dTheta_2) / 2
				dY_dTheta_Temp = (dY_dTheta_1 + dY_dTheta_2) / 2
				
				X_Lt = X_Lt + Theta_Step * (dX_dTheta_Temp - dX_dTheta_Average) * System.Math.Cos(Alpha_Zero(Airfoil)) + Theta_Step * dY_dTheta_Temp * System.Math.Sin(Alpha_Zero(Airfoil))
				Y_Lt = Y_Lt + Theta_Step * (dY_dTheta_Temp - dY_dTheta_Average) * System.Math.Cos(Alpha_Zero(Airfoil)) - Theta_Step * dX_dTheta_Temp * System.Math.Sin(Alpha_Zero(Airfoil))
				
				dX_dTheta_1 = dX_dTheta_2
				dY_dTheta_1 = dY_dTheta_2
				
				Counter_2 = Counter_2 + 1
				
			Loop Until Counter_2 >= 21

			' Only the last of every 20 substeps is stored, one per circle point.
			X_Data(Counter) = X_Lt
			Y_Data(Counter) = Y_Lt
			
			Counter = Counter + 1
		Loop 

		Theta_Temp_Start = X_Data(1)

		' Temp_dX becomes the larger of the two end X values.
		Temp_dX = X_Data(1)

		If X_Data(1) < X_Data(Foil_Data_Count(Airfoil)) Then _
	        Temp_dX = X_Data(Foil_Data_Count(Airfoil))
		Counter = 2
		' Walks from point 2 while X keeps falling. The first rise marks the leading edge, and
		' Circle_Join records its index.
		Do While X_Data(Counter - 1) > X_Data(Counter)
			Counter = Counter + 1
		Loop
		Theta_Temp_Start = X_Data(Counter - 1)

		Circle_Join = Counter - 1

		' dY_dTheta_2 is reused as the span between the larger end X and the leading-edge X, and
		' Theta_Temp_Start as that leading-edge X. Dividing by the span maps the leading edge to 0
		' and the farther end to 1, and Y is scaled by the same factor to keep proportions.
		' Example: leading edge 0.2, end 1.0, span 0.8, so a point at (0.6, 0.08) becomes (0.5,
		' 0.1).
		dY_dTheta_2 = Temp_dX - Theta_Temp_Start

		' A zero span would divide by zero. Both invalid-result exits leave before Air_Foil_Data_X
		' and Air_Foil_Data_Y are written, so the stored coordinates keep their previous values.
		If dY_dTheta_2 = 0 Then
			
			If MsgBox("The results are invalid." & Chr(13) & Chr(10) & "Attempt to restore to parameters to the last good airfoil?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Retry Then
				
				Call Restore_Parameters()
				
			Else
				
				ErrorFlag = True
				
			End If
			
			Exit Sub
			
		Else

			Counter = 1

			Do Until Counter > Foil_Data_Count(Airfoil)
				
				X_Data(Counter) = (X_Data(Counter) - Theta_Temp_Start) / dY_dTheta_2
				Y_Data(Counter) = Y_Data(Counter) / dY_dTheta_2
				
				Counter = Counter + 1
			Loop 
		End If

		' When the end point lies above the start, the points after the leading edge are sheared
		' so the last point lands exactly on point 1. The shift grows linearly from zero at
		' Circle_Join to the full gap at the last point. With Circle_Join 46 and 91 points, point
		' 61 moves by a third of the gap.
		If Y_Data(Foil_Data_Count(Airfoil)) > Y_Data(1) Then

			Counter = Circle_Join + 1

			Do Until Counter > Foil_Data_Count(Airfoil)
				
				' X_Data and Y_Data of the last point are read on every pass but changed only on
				' the final pass, so every earlier point is shifted by the uncorrected gap.
				X_Data(Counter) = X_Data(Counter) - (X_Data(Foil_Data_Count(Airfoil)) - X_Data(1)) * (Counter - Circle_Join) / (Foil_Data_Count(Airfoil) - Circle_Join)
				Y_Data(Counter) = Y_Data(Counter) - (Y_Data(Foil_Data_Count(Airfoil)) - Y_Data(1)) * (Counter - Circle_Join) / (Foil_Data_Count(Airfoil) - Circle_Join)
				
				Counter = Counter + 1
			Loop 

		End If

		' Points 2 to 4 are paired with the points the same distance from the end. If any end-side
		' point is higher than its partner, the two sides have crossed near the trailing edge.
		If Y_Data(Foil_Data_Count(Airfoil) - 1) > Y_Data(2) Or Y_Data(Foil_Data_Count(Airfoil) - 2) > Y_Data(3) Or Y_Data(Foil_Data_Count(Airfoil) - 3) > Y_Data(4) Then
			If MsgBox("The results are invalid." & Chr(13) & Chr(10) & "A loop was created inside the trailing edge." & Chr(13) & Chr(10) & "Attempt to restore to parameters to the last good airfoil?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Retry Then

				Call Restore_Parameters()

			Else

				ErrorFlag = True

			End If

			Exit Sub

		End If

		' The stored order is reversed, so point 1 goes to index Foil_Data_Count. X is shifted by
		' 0.5 to centre the chord on 0: with Chord 2, X 0 becomes -1 and X 1 becomes 1.
		Counter_2 = Foil_Data_Count(Airfoil)

		Counter = 1

		Do Until Counter > Foil_Data_Count(Airfoil)
			Air_Foil_Data_X(Counter_2, Airfoil) = Chord(Airfoil) * (X_Data(Counter) - 0.5)
			Air_Foil_Data_Y(Counter_2, Airfoil) = Chord(Airfoil) * Y_Data(Counter)
			Counter_2 = Counter_2 - 1
			Counter = Counter + 1
		Loop 

		Exit Sub

ErrorHandler:

		Call CreateErrorRestore()

		Exit Sub

ErrorHandler2:

		Call Me.SaveAllCreationParametersOnError("Generate_Airfoil")

	End Sub
End Class
