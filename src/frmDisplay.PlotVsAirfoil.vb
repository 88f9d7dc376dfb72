' Draws curves and grid lines for the display form's graphs onto a drawing buffer whose Graphics
' property is reached by late binding, which Option Strict Off allows. Each routine takes values
' already scaled to the 0–1 range and maps them onto a picture box, with x spanning 10% to 90% of
' the width and y running from 95% of the height up to 15%, so curves and grid lines share one
' plotting frame. Plot_VS_Airfoil traces a variable along the airfoil's profile points. The grid
' routines draw axis lines and their numeric labels, choosing their frame from the menu items
' checked on Form1. Each routine traps errors in its own handler and shows the error number in a
' message box.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing



Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps each profile point's x, as a fraction of chord, and the matching entry of Variable to
    ''' screen coordinates, then joins successive points with line segments. Variable is read from
    ''' index 1, so it needs at least 2*Foil_Data_Count(Airfoil) elements. If Upper equals Lower,
    ''' the divisions give infinite or NaN values, and the Integer conversion then fails into the
    ''' handler.
    ''' </summary>
    Private Sub Plot_VS_Airfoil(ByRef drawingBuffer As Object, ByRef J As Integer, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Color_Code As Integer, ByVal ParamArray Variable() As Double)
        '''=====================================================================================================
        '''This version stretches the aircraft to fill the whole drawing field. If the variables that the aircraft
        '''are to be plotted versus do not range from 0 to 1, then the drawing must be stretched or compressed
        '''to fit this range. x is stretched by 1/Chord.
        '''=====================================================================================================
        On Error GoTo ErrHandler
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        ' The screen coordinates are Integers, so each Double product is rounded when it is
        ' assigned.
        Dim X1, X2, Y1, Y2 As Integer, AF_X, Var_Y As Double, Colors, K As Integer

        Pen1.Width = Parameter_Screen_Thin_Width
        Dim I As Integer

        ' Dividing x by the chord gives a 0–1 position, which is then rescaled so that LeftSide
        ' maps to 0 and RightSide to 1; for example, x = 0.25 chord with LeftSide 0 and RightSide
        ' 0.5 gives 0.5.
        AF_X = (Air_Foil_Profile_X(1, Airfoil) / Chord(Airfoil) - LeftSide) / (RightSide - LeftSide)

        ' The first point takes the absolute value scaled by the range without subtracting Lower,
        ' the same way as the decreasing-x branch below.
        Var_Y = Abs(Variable(1)) / (Upper - Lower)

        ' 0.8 * AF_X + 0.1 places the 0–1 range between 10% and 90% of the width; in a 500-pixel
        ' box, AF_X = 0.5 lands at 250.
        X1 = (0.8 * AF_X + 0.1) * Picture1.Width
        ' Var_Y = 0 sits at 95% of the height and 1 at 15%, so larger values plot higher; in a
        ' 400-pixel box, 0.5 gives 0.55 * 400 = 220.
        Y1 = (0.95 - 0.8 * Var_Y) * Picture1.Height

        ' Each pass draws the segment from the previous point to point I, so this bound sets how
        ' many profile points are traced, in their stored order.
        For I = 2 To 2 * Foil_Data_Count(Airfoil) - 1

            AF_X = (Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil) - LeftSide) / (RightSide - LeftSide)


            If Air_Foil_Profile_X(I - 1, Airfoil) / Chord(Airfoil) < Air_Foil_Profile_X(I, Airfoil) / Chord(Airfoil) Then
                ''We use ordinary variables if the x-axis values are increasing left to right
                Var_Y = (Variable(I) - Lower) / (Upper - Lower)
            Else
                ''we use Var_y if the x-axis values are decreasing left to right.
                Var_Y = Abs(Variable(I)) / (Upper - Lower)

            End If


            ' Color_Code blends the pen from red at 0 to blue at 255; a value outside 0–255 makes
            ' Color.FromArgb throw, and the handler then ends the plot.
            Colors = Color_Code
            K = 255 - Color_Code
            X2 = (0.8 * AF_X + 0.1) * Picture1.Width

            Y2 = (0.95 - 0.8 * Var_Y) * Picture1.Height
            Pen1.Color = Color.FromArgb(255, K, 0, Colors)

            ' Segments whose end falls in the top 20% of the box are skipped, which keeps that
            ' band clear; the start point still advances, so the next segment begins at the
            ' skipped end.
            If Y2 > 0.2 * Picture1.Height Then
                drawingBuffer.Graphics.DrawLine(Pen1, X1, Y1, X2, Y2)
            End If
            X1 = X2
            Y1 = Y2

        Next I

        Pen1.Dispose()
        Exit Sub

ErrHandler:
        ' The pen is disposed here as well because the Dispose call on the normal path is skipped
        ' when an error jumps to this handler.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_VS_Airfoil subroutine." & ControlChars.CrLf & "Please report all errors to support@wingtools.example")
        If Pen1 IsNot Nothing Then Pen1.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a vertical grid line at X1, a position already scaled to 0–1 across the plotting
    ''' width, and writes Number beneath it.
    ''' </summary>
    Sub Plot_Vertical_Grid_Line(ByRef drawingBuffer As Object, ByRef X1 As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)

        Dim G1, G2, H1, H2 As Integer
        Dim Words As String
        Dim My_Font As New Font("Arial", Screen_Font_Size)
        Dim My_String_Format As New StringFormat
        Dim SolidBrush1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, Red, Green, Blue))

        My_String_Format.Alignment = StringAlignment.Center

        On Error GoTo ErrHandler

        ' The coordinates are set only when one of these three graph menus is checked; the line
        ' then runs from 15% to 95% of the height, the same vertical span that Plot_VS_Airfoil
        ' uses.
        If (Form1.mnuGraphVsAlpha.Checked = True) Or (Form1.mnuLiftVsDrag.Checked = True) Or (Form1.mnuGraphVelocityVsAirfoil.Checked = True) Then

            G1 = (0.8 * X1 + 0.1) * Picture1.Width
            H1 = 0.15 * Picture1.Height

            G2 = (0.8 * X1 + 0.1) * Picture1.Width
            H2 = 0.95 * Picture1.Height
        End If

        drawingBuffer.Graphics.DrawLine(Pen1, G1, H1, G2, H2)

        ' The label box is three font heights wide, centred on the line's x, and starts a fifth of
        ' a font height below the line's bottom end.
        Dim rectF1 As New System.Drawing.Rectangle((G2 - 3 * My_Font.GetHeight / 2), (H2 + 0.2 * My_Font.GetHeight), 3 * My_Font.GetHeight, 1 * My_Font.GetHeight)
        ' Lift-versus-drag values get four decimals; the other graphs get whole numbers.
        If Form1.mnuLiftVsDrag.Checked = True Then
            Words = FormatNumber(Number, 4)
        Else
            Words = FormatNumber(Number, 0)
        End If

        drawingBuffer.Graphics.DrawString(Words, My_Font, SolidBrush1, rectF1, My_String_Format)


        Pen1.Dispose()
        SolidBrush1.Dispose()
        My_Font.Dispose()
        My_String_Format.Dispose()


        Exit Sub

ErrHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Vertical_Grid_Line subroutine." & ControlChars.CrLf & "Please report all errors to support@wingtools.example")

    End Sub
    ''' <summary>
    ''' Draws a horizontal grid line at height fraction Y and labels it with Number to its left.
    ''' </summary>
    Sub Plot_Horizontal_Grid_Line_Left(ByRef drawingBuffer As Object, ByRef Y As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)

        Dim rectF1 As System.Drawing.Rectangle
        Dim G1, G2, H1, H2 As Integer, Words As String
        Dim My_Font As New Font("Arial", Screen_Font_Size)
        Dim My_String_Format As New StringFormat
        Dim SolidBrush1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, Red, Green, Blue))

        My_String_Format.Alignment = StringAlignment.Far

        On Error GoTo ErrHandler

        Words = FormatNumber(Number, 2)

        ' In the three graph modes, the line spans 10%–90% of this form's picture box with the 0.8
        ' vertical scale; in alpha mode, it uses frmAngleOfAttackAdjustment's picture box and a
        ' 0.9 scale, so Y = 0.5 lands at 50% rather than 55% of the height.
        If (Form1.mnuGraphVsAlpha.Checked = True) Or (Form1.mnuLiftVsDrag.Checked = True) Or (Form1.mnuGraphVelocityVsAirfoil.Checked = True) Then
            G1 = 0.9 * Picture1.Width
            H1 = (0.95 - 0.8 * Y) * Picture1.Height
            G2 = 0.1 * Picture1.Width
            H2 = (0.95 - 0.8 * Y) * Picture1.Height
        Else
            If Form1.mnuAlpha.Checked = True Then
                G1 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
                H1 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
                G2 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
                H2 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
            Else
                MsgBox("More forms")
            End If

        End If

        ' A value within 0.001 of zero is treated as the zero axis and drawn with the thick pen.
        If Abs(Number) < 0.001 Then
            Pen1.Width = Parameter_Screen_Thick_Width
        Else
            Pen1.Width = Parameter_Screen_Thin_Width
        End If

        drawingBuffer.Graphics.DrawLine(Pen1, G1, H1, G2, H2)

        ' The label box ends two pixels left of the line's left end, and far alignment
        ' right-justifies the text against the line; the box is raised 0.6 of a font height so the
        ' text sits roughly level with the line.
        rectF1 = New System.Drawing.Rectangle((G2 - 3 * My_Font.GetHeight - 2), (H2 - 0.6 * My_Font.GetHeight), 3 * My_Font.GetHeight, 1 * My_Font.GetHeight)

        ' The label is drawn with three decimals, replacing the two-decimal text formatted
        ' earlier.
        Words = FormatNumber(Number, 3)
        drawingBuffer.Graphics.DrawString(Words, My_Font, SolidBrush1, rectF1, My_String_Format)

        Pen1.Dispose()
        SolidBrush1.Dispose()
        My_Font.Dispose()
        My_String_Format.Dispose()

        Exit Sub

ErrHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line_Left subroutine." & ControlChars.CrLf & "Please report all errors to support@wingtools.example")

    End Sub

    ''' <summary>
    ''' Works like the left-labelled version, but puts the label at the line's right end and leaves
    ''' the pen at its default width, whatever the value.
    ''' </summary>
    Sub Plot_Horizontal_Grid_Line_Right(ByRef drawingBuffer As Object, ByRef Y As Double, ByRef Number As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)

        Dim rectF1 As System.Drawing.Rectangle
        Dim G1, G2, H1, H2 As Integer, Words As String
        Dim My_Font As New Font("Arial", Screen_Font_Size)
        Dim My_String_Format As New StringFormat
        Dim SolidBrush1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0))
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, Red, Green, Blue))

        My_String_Format.Alignment = StringAlignment.Far

        On Error GoTo ErrHandler

        If (Form1.mnuGraphVsAlpha.Checked = True) Or (Form1.mnuLiftVsDrag.Checked = True) Or (Form1.mnuGraphVelocityVsAirfoil.Checked = True) Then
            G1 = 0.1 * Picture1.Width
            H1 = (0.95 - 0.8 * Y) * Picture1.Height
            G2 = 0.9 * Picture1.Width
            H2 = (0.95 - 0.8 * Y) * Picture1.Height
        Else
            If Form1.mnuAlpha.Checked = True Then
                G1 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
                H1 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
                G2 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
                H2 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
            Else
                MsgBox("More forms")
            End If

        End If

        drawingBuffer.Graphics.DrawLine(Pen1, G1, H1, G2, H2)

        ' The label box starts at the line's right end, 90% of the width, and is raised 0.7 of a
        ' font height; far alignment pushes the text to the box's right edge.
        rectF1 = New System.Drawing.Rectangle(G2, (H2 - 0.7 * My_Font.GetHeight), 3 * My_Font.GetHeight, 1 * My_Font.GetHeight)

        Words = FormatNumber(Number, 3)
        drawingBuffer.Graphics.DrawString(Words, My_Font, SolidBrush1, rectF1, My_String_Format)

        Pen1.Dispose()
        SolidBrush1.Dispose()
        My_Font.Dispose()
        My_String_Format.Dispose()


        Exit Sub

ErrHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line_Right subroutine." & ControlChars.CrLf & "Please report all errors to support@wingtools.example")

    End Sub

    ''' <summary>
    ''' Draws an unlabelled horizontal line at height fraction Y with a default-width pen, choosing
    ''' its frame the same way as the labelled versions.
    ''' </summary>
    Sub Plot_Horizontal_Grid_Line(ByRef drawingBuffer As Object, ByRef Y As Double, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)

        Dim G1, G2, H1, H2 As Integer
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, Red, Green, Blue))

        On Error GoTo ErrHandler

        If (Form1.mnuGraphVsAlpha.Checked = True) Or (Form1.mnuLiftVsDrag.Checked = True) Or (Form1.mnuGraphVelocityVsAirfoil.Checked = True) Then
            G1 = 0.1 * Picture1.Width
            H1 = (0.95 - 0.8 * Y) * Picture1.Height
            G2 = 0.9 * Picture1.Width
            H2 = (0.95 - 0.8 * Y) * Picture1.Height
        Else
            If Form1.mnuAlpha.Checked = True Then
                G1 = 0.1 * frmAngleOfAttackAdjustment.Picture1.Width
                H1 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
                G2 = 0.9 * frmAngleOfAttackAdjustment.Picture1.Width
                H2 = (0.95 - 0.9 * Y) * frmAngleOfAttackAdjustment.Picture1.Height
            Else
                MsgBox("More forms")
            End If

        End If


        drawingBuffer.Graphics.DrawLine(Pen1, G1, H1, G2, H2)

        Pen1.Dispose()

        Exit Sub

ErrHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Plot_Horizontal_Grid_Line subroutine." & ControlChars.CrLf & "Please report all errors to support@wingtools.example")

    End Sub

End Class
