' Plots one chosen quantity (pitch moment, lift coefficient or drag coefficient) against angle of
' attack for every airfoil onto the drawing buffer passed in. For each airfoil it copies that
' quantity into a local array and shades the color by airfoil index. It then maps each angle and
' value pair into pixel coordinates of whichever picture box the checked menu item selects, and
' joins consecutive points with line segments. Optional markers tell airfoils apart: circles for
' the first, triangles for the second and squares for the rest. The shared arrays Alpha,
' Lift_Coef, Drag_Coef and Pitch_Mom_25, and the counts Num_Airfoil and Num_Alpha, must be filled
' before the call.
Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

    'Subroutine to plot data on positive frmDisplay.Picture1
    Public Sub Plot_VS_Alpha(ByRef drawingBuffer As Object, ByRef Upper As Double, ByRef Lower As Double, ByRef RightSide As Double, _
    ByRef LeftSide As Double, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer, ByRef DeltaColor As Integer, ByRef Variable As String)

        ' Any runtime error, such as an index out of range or a bad color, jumps to errHandler,
        ' which reports the error number and disposes the pen and brush.
        On Error GoTo errHandler
        ' Color channels start at 0, and only nonzero input channels are assigned, so a channel
        ' passed as 0 stays 0 for every airfoil.
        Dim X1, X2, Y1, Y2, X_Symbol, Y_Symbol, RedValue, GreenValue, BlueValue As Integer
        Dim foil, alphaIndex As Integer
        ' Holds one airfoil's values at indices 0 to Num_Alpha and is overwritten for each
        ' airfoil.
        Dim Amount(Num_Alpha + 1) As Double
        Dim PenColorObject As Pen
        Dim BrushColorObject As SolidBrush
        PenColorObject = New Pen(Color.FromArgb(255, 0, 0, 0))
        BrushColorObject = New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        PenColorObject.Width = Parameter_Screen_Thin_Width
        Dim X_Norm, Y_Norm As Double
        For foil = 0 To Num_Airfoil - 1
            For alphaIndex = 0 To Num_Alpha
                ' If Variable matches none of the three names, Amount keeps its zeros for the
                ' first airfoil, or the previous airfoil's values after that.
                Select Case Variable
                    Case "Pitch_Mom_25"
                        Amount(alphaIndex) = Pitch_Mom_25(alphaIndex, foil)
                    Case "Lift_Coef"
                        Amount(alphaIndex) = Lift_Coef(alphaIndex, foil)
                    Case "Drag_Coef"
                        Amount(alphaIndex) = Drag_Coef(alphaIndex, foil)
                End Select
            Next alphaIndex
            ' Each airfoil darkens by DeltaColor per index, so Red=255 and DeltaColor=60 give 135
            ' for foil 2. No clamping is done, so a result outside 0 to 255 makes Color.FromArgb
            ' throw and the handler runs.
            If Red <> 0 Then RedValue = Red - DeltaColor * foil
            If Green <> 0 Then GreenValue = Green - DeltaColor * foil
            If Blue <> 0 Then BlueValue = Blue - DeltaColor * foil 'Red & Green & Blue.... if a color does not exist, then add the colors that exist, minus the unique color that is being created

            PenColorObject.Color = Color.FromArgb(255, RedValue, GreenValue, BlueValue)
            BrushColorObject.Color = Color.FromArgb(255, RedValue, GreenValue, BlueValue)

            ' Foil 1 gets a triangle widened by 1.414. Foils 2 and above reuse the square
            ' half-size set at foil 2, and foil 0 draws circles, which need neither value.
            If foil = 1 Then

                X_Symbol = CInt(1.414 * Circle_Screen_Small / 2)
                Y_Symbol = CInt(Circle_Screen_Small / 2) 'use half of circle size
            ElseIf foil = 2 Then
                X_Symbol = CInt(Circle_Screen_Small / 2)
                Y_Symbol = CInt(Circle_Screen_Small / 2) 'use half of circle size
            End If

            'draw points
            X_Norm = (Alpha(0, foil) / Degree - LeftSide) / (RightSide - LeftSide)
            ' Both axes are normalized to 0 to 1 within the bounds. Equal bounds give an infinite
            ' or NaN value, and CInt then overflows into the handler.
            Y_Norm = (Amount(0) - Lower) / (Upper - Lower)

            If Form1.mnuGraphVsAlpha.Checked = True Then
                ' X maps into the middle 80 percent of the width, so X_Norm 0.5 on a 500-pixel box
                ' gives 250. Y is flipped, so Y_Norm 0 lands at 0.95 of the height and Y_Norm 1 at
                ' 0.15.
                X2 = CInt((0.8 * X_Norm + 0.1) * Picture1.Width)
                Y2 = CInt((0.95 - 0.8 * Y_Norm) * Picture1.Height)
            ElseIf Form1.mnuAlpha.Checked = True Then
                X2 = CInt((0.8 * X_Norm + 0.1) * frmAngleOfAttackAdjustment.Picture1.Width)
                ' This target uses a 0.9 vertical scale, so Y_Norm 1 lands at 0.05 of the height.
                Y2 = CInt((0.95 - 0.9 * Y_Norm) * frmAngleOfAttackAdjustment.Picture1.Height)
            Else
                ' With neither menu checked, the previous point coordinates are kept.
                MsgBox("More forms")
            End If

            For alphaIndex = 1 To Num_Alpha

                X_Norm = (Alpha(alphaIndex, foil) / Degree - LeftSide) / (RightSide - LeftSide)
                Y_Norm = (Amount(alphaIndex) - Lower) / (Upper - Lower)
                If Form1.mnuGraphVsAlpha.Checked = True Then
                    X1 = CInt((0.8 * X_Norm + 0.1) * Picture1.Width)
                    Y1 = CInt((0.95 - 0.8 * Y_Norm) * Picture1.Height)
                ElseIf Form1.mnuAlpha.Checked = True Then
                    X1 = CInt((0.8 * X_Norm + 0.1) * frmAngleOfAttackAdjustment.Picture1.Width)
                    Y1 = CInt((0.95 - 0.9 * Y_Norm) * frmAngleOfAttackAdjustment.Picture1.Height)
                Else
                    MsgBox("More forms")
                End If
                ' A segment is drawn only when both endpoints lie inside both axis ranges.
                ' Segments partly outside the ranges are dropped, not clipped.
                If Amount(alphaIndex - 1) >= Lower And Amount(alphaIndex - 1) <= Upper And Amount(alphaIndex) <= Upper And Amount(alphaIndex) >= Lower And _
                    Alpha(alphaIndex - 1, foil) / Degree >= LeftSide And Alpha(alphaIndex - 1, foil) / Degree <= RightSide And _
                    Alpha(alphaIndex, foil) / Degree >= LeftSide And Alpha(alphaIndex, foil) / Degree <= RightSide Then ' Only draw within valid range

                    drawingBuffer.Graphics.DrawLine(PenColorObject, X2, Y2, X1, Y1)

                    If mnuSymbolSelected = True Then

                        If foil = 0 Then
                            ' A circle is centered on each endpoint, so interior points are drawn
                            ' twice because consecutive segments share them.
                            drawingBuffer.Graphics.FillEllipse(BrushColorObject, New Rectangle(CInt(X2 - Circle_Screen_Small / 2), CInt(Y2 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))

                            drawingBuffer.Graphics.FillEllipse(BrushColorObject, New Rectangle(CInt(X1 - Circle_Screen_Small / 2), CInt(Y1 - Circle_Screen_Small / 2), CInt(Circle_Screen_Small), CInt(Circle_Screen_Small)))
                        ElseIf foil = 1 Then
                            ' The triangle has its apex above the point and its base below it.
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2, Y2 - Y_Symbol, X2 + X_Symbol, Y2 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 + X_Symbol, Y2 + Y_Symbol, X2 - X_Symbol, Y2 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 - X_Symbol, Y2 + Y_Symbol, X2, Y2 - Y_Symbol)

                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1, Y1 - Y_Symbol, X1 + X_Symbol, Y1 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 + X_Symbol, Y1 + Y_Symbol, X1 - X_Symbol, Y1 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 - X_Symbol, Y1 + Y_Symbol, X1, Y1 - Y_Symbol)
                        Else
                            ' The square outline is traced clockwise from the top-left corner.
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 - X_Symbol, Y2 - Y_Symbol, X2 + X_Symbol, Y2 - Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 + X_Symbol, Y2 - Y_Symbol, X2 + X_Symbol, Y2 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 + X_Symbol, Y2 + Y_Symbol, X2 - X_Symbol, Y2 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X2 - X_Symbol, Y2 + Y_Symbol, X2 - X_Symbol, Y2 - Y_Symbol)

                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 - X_Symbol, Y1 - Y_Symbol, X1 + X_Symbol, Y1 - Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 + X_Symbol, Y1 - Y_Symbol, X1 + X_Symbol, Y1 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 + X_Symbol, Y1 + Y_Symbol, X1 - X_Symbol, Y1 + Y_Symbol)
                            drawingBuffer.Graphics.DrawLine(PenColorObject, X1 - X_Symbol, Y1 + Y_Symbol, X1 - X_Symbol, Y1 - Y_Symbol)

                        End If

                    End If

                End If
                ' The current point becomes the start of the next segment even when this segment
                ' was skipped.
                X2 = X1
                Y2 = Y1

            Next alphaIndex

        Next foil

        ' Disposal here covers only the normal path, because the handler disposes separately
        ' before its own exit.
        PenColorObject.Dispose()
        BrushColorObject.Dispose()

        Exit Sub
errHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the " & _
            "Plot_VS_Alpha subroutine." & vbNewLine & "Please report all errors to " & "support@software.example")
        If Not PenColorObject Is Nothing Then PenColorObject.Dispose()
        If Not BrushColorObject Is Nothing Then BrushColorObject.Dispose()

        Exit Sub

    End Sub
End Class
