Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

#Region "Upper Method Graphics Code"

    ''' <summary>
    ''' Draws the v/V curves for every second angle of attack, then the grid, surface labels and
    ''' title. Any error skips the remaining drawing, shows a message box and releases the drawing objects.
    ''' </summary>
    Public Sub GraphVelocity(ByRef drawingBuffer As Object)
        ' --- Plots Velocity v=u/U vs Airfoil graph

        Dim CurColor As Integer
        Dim j As Integer
        Dim I As Integer
        Dim Myfont As New System.Drawing.Font("Arial", Screen_Font_Size) '--- Screen Font Size
        Dim sf As New System.Drawing.StringFormat '--- Centers Text on Plot
        Dim sbrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0, 0)) '--- Text in the Graphs
        ' The title box is four font lines high, enough for header, subtitle, angle list and
        ' trailing newline.
        Dim r As New Rectangle(0, CInt(0.2 * Myfont.GetHeight()), Picture1.Width, CInt(4 * Myfont.GetHeight())) '--- Location of title
        Dim graypen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 0, 0, 0))

        graypen.Width = Parameter_Screen_Thin_Width '--- Selects the Grid Line Weight
        sf.Alignment = StringAlignment.Center '--- Centers title

        On Error GoTo ErrorHandler

        '--- Sets the small limits so there isn't any ambiguity
        RightSide = 0.5
        ' Upper and Lower also bound the integer grid loops below, so keep them whole numbers.
        LeftSide = -0.5
        Lower = -3
        Upper = 3

        Dim xPoint As Double
        Dim YPoint As Double

        ' Step 2 plots every other angle; the title loop uses the same step so the listed angles
        ' match the curves.
        For I = 0 To Num_Alpha Step 2 ' Plot each different velocity line

            '--- Plots Velocity from hi (red) to low (violet) value
            CurColor = 255 - 255 * (I / Num_Alpha)

            ' Fills 2 * Foil_Data_Count - 1 entries of VelPlot for this angle.
            For j = 1 To 2 * Foil_Data_Count(Airfoil) - 1 'plots original data

                '--- Changes the Velocity from Cartesian to Polar
                VelPlot(j) = Velocity(j, I, Airfoil) / Free_Stream(I, Airfoil)

            Next j

            '--- Plots Velocity v=u/U  vs Airfoil Graph
            Plot_VS_Airfoil(drawingBuffer, I, Upper, Lower, RightSide, LeftSide, CurColor, VelPlot)

        Next I

        '-------------------- Graphs Grid ------------------------
        xPoint = 0
        ' j is the grid label (0 to 100 by 20), while xPoint steps 0.2 alongside it, giving six
        ' lines from 0 to 1.
        For j = 0 To 100 Step 20
            Plot_Vertical_Grid_Line(drawingBuffer, xPoint, j, Upper, Lower, RightSide, LeftSide, 0, 0, 0)
            xPoint = xPoint + 0.2
        Next j

        '------ Plot Grid Line at Zero -------
        Plot_Horizontal_Grid_Line_Left(drawingBuffer, 0.5, 0, Upper, Lower, RightSide, LeftSide, 0, 0, 0)

        '------ Plot Grid above Zero------
        For j = 1 To Upper

            'UPGRADE_WARNING: Divide by zero might occur. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            YPoint = (j - Lower) / (Upper - Lower)

            ' With Upper 3 and Lower -3, j = 1 gives (1 + 3) / 6 = 0.667; zero sits at 0.5.
            Plot_Horizontal_Grid_Line_Left(drawingBuffer, YPoint, j, Upper, Lower, RightSide, LeftSide, 0, 0, 0)

        Next j

        '------ Plot Grid below Zero -------
        For j = Lower To -1

            'UPGRADE_WARNING: Divide by zero might occur. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            YPoint = (j - Lower) / (Upper - Lower)

            ' The label 3 + j assumes Lower is -3: j = -3 is labelled 0, j = -1 is labelled 2.
            Plot_Horizontal_Grid_Line_Left(drawingBuffer, YPoint, 3 + j, Upper, Lower, RightSide, LeftSide, 0, 0, 0)

        Next j

        '----------- Writes "Lower Surface" and "Upper Surface" Text in Graph
        '----------- Places the text on the screen
        r.Y = CInt(0.5899999999999999 * Picture1.Height)
        drawingBuffer.Graphics.DrawString("Lower Surface", Myfont, sbrush, r, sf)
        r.Y = CInt(0.18999999999999995 * Picture1.Height)
        drawingBuffer.Graphics.DrawString("Upper Surface", Myfont, sbrush, r, sf)

        '--- Writes Header into Graph
        r.Y = CInt(0.2 * Myfont.GetHeight())
        Dim Text As String
        'UPGRADE_WARNING: Couldn't resolve default property of object Header(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2C17-114F-4C2B-B1A4-A8D3F3E4E704"'
        Text = Header(Airfoil) & vbNewLine & "v/V vs Angle of Attack" & vbNewLine

        For I = 0 To Num_Alpha Step 2
            'UPGRADE_WARNING: Couldn't resolve default property of object Alpha(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2C17-114F-4C2B-B1A4-A8D3F3E4E704"'
            Text = Text & FormatNumber(Alpha(I, Airfoil) / Degree, 1) & Chr(176) & " "
        Next I
        Text = Text & vbNewLine

        If Form1.mnuKarmanTsien.Checked Then
            ' Mach is Free_Stream over the speed of sound sqrt(2403.0835 * T), with T in Rankine
            ' from MSL. At MSL 0, T = 518.688 and the speed is about 1116 ft/s.
            If Form1.mnuReynoldsNumber.Checked Then
                'UPGRADE_WARNING: Couldn't resolve default property of object Free_Stream(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2C17-114F-4C2B-B1A4-A8D3F3E4E704"'
                Text = Text & "Mach Number: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
            Else
                'UPGRADE_WARNING: Couldn't resolve default property of object Free_Stream(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2C17-114F-4C2B-B1A4-A8D3F3E4E704"'
                Text = Text & "Mach Number Range: " & FormatNumber(Free_Stream(0, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3) & " to " & FormatNumber(Free_Stream(Num_Alpha, Airfoil) / (2403.0835 * (59 - 0.00356616 * MSL + 459.688)) ^ 0.5, 3)
            End If
        End If

        'UPGRADE_WARNING: Couldn't resolve default property of object drawingBuffer.Graphics. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2C17-114F-4C2B-B1A4-A8D3F3E4E704"'
        drawingBuffer.Graphics.DrawString(Text, Myfont, sbrush, r, sf)

        '--- Releases the memory used by the buffers
        graypen.Dispose()
        Myfont.Dispose()
        sf.Dispose()
        sbrush.Dispose()

        ' Keeps the normal path out of the error handler.
        Exit Sub

ErrorHandler:

        MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphVelocity subroutine." & vbNewLine & "Please report all errors to support@vendor.example")
        graypen.Dispose()
        Myfont.Dispose()
        sf.Dispose()
        sbrush.Dispose()
    End Sub

#End Region

End Class
