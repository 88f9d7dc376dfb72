' Menu and scroll-bar handlers on the main form that delete a loaded airfoil, choose which
' quantity is plotted, set its scale, open the chart, calculator, constant-lift and wing dialogs,
' and print the picture. They share form-wide tables in which the 0-based Airfoil index picks a
' slot and Num_Airfoil counts the slots in use. A Foil_Data_Count(Airfoil) of zero means nothing
' is loaded, and most handlers then skip drawing or the dialog. Before a modal dialog the picture
' box is given the clipboard image and the form is refreshed, and Display redraws afterwards. The
' constant-lift and wing dialogs report through Recalculation_Flag: when it stays False the saved
' menu checks are restored, otherwise the calculation runs and the flag is cleared.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports Microsoft
Imports System.Management
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the selected airfoil after a Yes/No prompt, compacting later slots down by one and
    ''' reselecting a remaining airfoil through the airfoil menu handlers. On Error sends any
    ''' run-time error to ErrorHandler, which shows Err.Number and returns.
    ''' </summary>
    Sub mnuDeleteAirfoil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDeleteAirfoil.Click
        On Error GoTo ErrorHandler
        ' Static keeps the loop counters between calls, but each loop sets them before use.
        Static I, J, K As Integer
        Dim Message As String
        Dim result As MsgBoxResult

        Message = "Do you want delete " & Header(Airfoil) & "?"
        result = MsgBox(Message, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)
        If result = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Repaints the form and picture before the tables change.
        Me.Refresh()
        Big_Picture.Refresh()

        ' Disables the button of the highest slot in use: btnAirfoil2 when two are loaded,
        ' btnAirfoil3 when three are.
        If Num_Airfoil > 1 Then
            If Num_Airfoil = 2 Then
                btnAirfoil2.Enabled = False
            Else
                btnAirfoil3.Enabled = False
            End If
        End If

        ' The selected airfoil is the last slot in use, so nothing moves. Its count is zeroed and
        ' the menu item it used is reset to its plain label.
        If Airfoil = Num_Airfoil - 1 Then
            Foil_Data_Count(Airfoil) = 0
            Num_Airfoil = Num_Airfoil - 1
            ' With two left, the freed third label is reset and airfoil 2 is selected. With one
            ' left, airfoil 1 is selected. With none left, Num_Airfoil is 0 and airfoil 1 is still
            ' selected.
            If Num_Airfoil = 2 Then
                mnuAirfoil_3.Text = "Airfoil 3"
                mnuAirfoil_2_Click(mnuAirfoil_2, New System.EventArgs())
            Else
                If Num_Airfoil = 1 Then
                    mnuAirfoil_2.Text = "Airfoil 2"
                    mnuAirfoil_1_Click(mnuAirfoil_1, New System.EventArgs())
                Else
                    mnuAirfoil_1.Text = "Airfoil 1"
                    mnuAirfoil_1_Click(mnuAirfoil_1, New System.EventArgs())
                End If
            End If
        Else
            ' Each later slot moves down one place. For example, with Num_Airfoil = 3 and Airfoil
            ' = 0, slot 1 goes to 0 and then slot 2 goes to 1.
            For I = Airfoil + 1 To Num_Airfoil - 1
                Foil_Data_Count(I - 1) = Foil_Data_Count(I)
                Chord(I - 1) = Chord(I)
                Lower_LaminarTurbulent_Transition_Length(I - 1) = Lower_LaminarTurbulent_Transition_Length(I)
                Upper_LaminarTurbulent_Transition_Length(I - 1) = Upper_LaminarTurbulent_Transition_Length(I)
                Upper_Trailing_Edge_Angle(I - 1) = Upper_Trailing_Edge_Angle(I)
                Lower_Trailing_Edge_Angle(I - 1) = Lower_Trailing_Edge_Angle(I)
                Data_File(I - 1) = Data_File(I)
                Header(I - 1) = Header(I)
                Zero_Lift(I - 1) = Zero_Lift(I)
                Pitch_Mom_0(I - 1) = Pitch_Mom_0(I)
                Cm0_X(I - 1) = Cm0_X(I)
                Cm0_Y(I - 1) = Cm0_Y(I)
                ' The per-angle tables hold rows 0 to Num_Alpha for every slot, so each row is
                ' moved.
                For J = 0 To Num_Alpha
                    Reynolds(J, I - 1) = Reynolds(J, I)
                    Lift_Coef(J, I - 1) = Lift_Coef(J, I)
                    Pitch_Mom_25(J, I - 1) = Pitch_Mom_25(J, I)
                    Drag_Coef(J, I - 1) = Drag_Coef(J, I)
                    Upper_Separation_Length(J, I - 1) = Upper_Separation_Length(J, I)
                    Lower_Separation_Length(J, I - 1) = Lower_Separation_Length(J, I)
                    Upper_Transition_Length(J, I - 1) = Upper_Transition_Length(J, I)
                    Lower_Transition_Length(J, I - 1) = Lower_Transition_Length(J, I)
                    ' The point indexes are fixed: 1 to 251 for Gamma and 1 to 501 for the surface
                    ' distributions.
                    For K = 1 To 251
                        Gamma(K, J, I - 1) = Gamma(K, J, I)
                    Next K
                    For K = 1 To 501
                        Velocity(K, J, I - 1) = Velocity(K, J, I)
                        Press_Coef(K, J, I - 1) = Press_Coef(K, J, I)
                        Boundary_Thickness(K, J, I - 1) = Boundary_Thickness(K, J, I)
                    Next K
                Next J
                For J = 1 To 250
                    Air_Foil_Data_X(J, I - 1) = Air_Foil_Data_X(J, I)
                    Air_Foil_Data_Y(J, I - 1) = Air_Foil_Data_Y(J, I)
                    Pan_Length(J, I - 1) = Pan_Length(J, I)
                    Control_Length(J, I - 1) = Control_Length(J, I)
                    Control_X(J, I - 1) = Control_X(J, I)
                    Control_Y(J, I - 1) = Control_Y(J, I)
                    Theta(J, I - 1) = Theta(J, I)
                Next J
                For J = 1 To 501
                    Air_Foil_Profile_X(J, I - 1) = Air_Foil_Profile_X(J, I)
                    Air_Foil_Profile_Y(J, I - 1) = Air_Foil_Profile_Y(J, I)
                    Airfoil_Surface(J, I - 1) = Airfoil_Surface(J, I)
                    Air_Foil_Profile_Theta(J, I - 1) = Air_Foil_Profile_Theta(J, I)
                Next J
            Next I
            ' The vacated top slot is marked empty and given a blank header, which the menu
            ' labelling below tests.
            Foil_Data_Count(Num_Airfoil - 1) = 0
            Header(Num_Airfoil - 1) = ""
            If (Num_Airfoil > 1) Then Num_Airfoil = Num_Airfoil - 1
            ' Menu labels are rebuilt from the compacted headers. Slot 3 is always vacant here,
            ' because this branch needs at least two airfoils.
            mnuAirfoil_1.Text = "Airfoil 1 - " & Header(0)
            If Header(1) = "" Then
                mnuAirfoil_2.Text = "Airfoil 2"
            Else
                mnuAirfoil_2.Text = "Airfoil 2 - " & Header(1)
            End If
            mnuAirfoil_3.Text = "Airfoil 3"
            ' In this branch Airfoil is 0 or 1. The same index now holds the airfoil that moved
            ' down into it, and it is reselected.
            If Airfoil = 0 Then
                mnuAirfoil_1_Click(mnuAirfoil_1, New System.EventArgs())
            Else
                mnuAirfoil_2_Click(mnuAirfoil_2, New System.EventArgs())
            End If
        End If
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuDeleteAirfoil subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Freezes the picture on the clipboard image while the support mail action from frmAbout runs,
    ''' then redraws if an airfoil is loaded.
    ''' </summary>
    Sub mnuTechSupport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTechSupport.Click
        If Foil_Data_Count(Airfoil) = 0 Then
        Else
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
        End If
        frmAbout.TechSupportEMail_Click(Nothing, New System.EventArgs())
        If Foil_Data_Count(Airfoil) = 0 Then
        Else
            Display()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Maps the scroll bar value to the scale of whichever plot is checked. Each scale is clamped
    ''' and then turned back into a bar value, so the thumb settles on a valid position.
    ''' </summary>
    Private Sub Scale_Adjust_Bar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Scale_Adjust_Bar.Scroll
        On Error GoTo ErrorHandler
        Dim J, K As Integer
        If mnuGraphPressure.Checked Then
            ' Value 1 gives 175 and value 2001 gives 5. For example, value 1001 gives 5 + 1000 ×
            ' 170 / 2000 = 90.
            Press_Scale = 5 + (2001 - (VB.Val(CStr(eventArgs.NewValue)))) * 170 / 2000
            If Press_Scale > 175 Then Press_Scale = 175
            If Press_Scale < 5 Then Press_Scale = 5
            eventArgs.NewValue = VB.Str(2001 - ((Press_Scale - 5) * 2000) / 170)
        End If

        If mnuGraphPressure2.Checked Then
            ' Value 400 gives 400/4 + 150 = 250, and the write-back gives 4 × (250 − 150) = 400.
            ' Anything below 4 clamps to 151.
            Press_Scale2 = VB.Val(CStr(eventArgs.NewValue / 4)) + 150
            If Press_Scale2 < 151 Then Press_Scale2 = 151
            eventArgs.NewValue = VB.Str(4 * (Press_Scale2 - 150))
        End If

        If mnuGraphGamma.Checked Then
            ' The vortex scale falls as the bar value rises, and the write-back inverts it
            ' exactly.
            Vortex_Scale = 2000 - VB.Val(CStr(eventArgs.NewValue))
            eventArgs.NewValue = VB.Str(2000 - Vortex_Scale)
        End If

        If mnuGraphBoundary.Checked Then
            ' Maps values 1 to 2000 linearly onto 1 to 3. For example, value 1000.5 gives 2.
            Boundary_Scale = 1 + 2 * (VB.Val(CStr(eventArgs.NewValue)) - 1) / (2000 - 1)
            eventArgs.NewValue = VB.Str(1 + (Boundary_Scale - 1) * 1999 / 2)
        End If

        If mnuGraphVelocity.Checked Then
            ' Value 800 gives 0.75 × 800 + 500 = 1100, and the minimum is 501.
            Velocity_Scale = VB.Val(CStr(0.75 * eventArgs.NewValue)) + 500
            If Velocity_Scale < 501 Then Velocity_Scale = 501
            eventArgs.NewValue = VB.Str((Velocity_Scale - 500) / 0.75)
        End If

        ' A nonzero count converts to True, so the plot is redrawn only when an airfoil is loaded.
        If Foil_Data_Count(Airfoil) Then Display()
        If mnuSmoothSelected Then
            ' Orders the selected range so the loop below runs upward even if the selection was
            ' made backwards.
            If SmoothFirst > SmoothLast Then
                K = SmoothFirst
                SmoothFirst = SmoothLast
                SmoothLast = K
            End If
            Display()
            ' Redraws the markers of the selected points in the range, then the selected line on
            ' top.
            For J = SmoothFirst To SmoothLast
                If SmoothSelected(J) Then Call CoordinateDraw(J)
            Next J
            SelectedLineDraw()
        End If
        Exit Sub


ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Scale_Adjust_Bar subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens frmDisplay with only this chart check mark set. The mark is cleared and the plot
    ''' redrawn when the dialog closes.
    ''' </summary>
    Sub mnuGraphVsAlpha_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphVsAlpha.Click
        On Error GoTo ErrorHandler
        frmDisplay.Top = Me.Top + 20
        frmDisplay.Left = Me.Left + 20
        frmDisplay.Height = Me.Height - 60
        ' The window is sized to 8.5/11 of the main form's height, a portrait page ratio. For
        ' example, a height of 880 gives a width of 680.
        frmDisplay.Width = (8.5 * Me.Height) / 11

        ' Print and Save Image in frmDisplay are enabled only when one of the three registration
        ' flags is set.
        If FullRegistrationFlag Or StudentRegistrationFlag Or LimitedRegistrationFlag Then
            frmDisplay.mnuPrint.Enabled = True
            frmDisplay.mnuSaveImage.Enabled = True
        Else
            frmDisplay.mnuPrint.Enabled = False
            frmDisplay.mnuSaveImage.Enabled = False
        End If
        ' The dialog setup above runs even when nothing is loaded, but the dialog opens only when
        ' something is.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        mnuGraphVsAlpha.Checked = True
        mnuLiftVsDrag.Checked = False
        mnuGraphVelocityVsAirfoil.Checked = False
        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        frmDisplay.ShowDialog()
        Me.Refresh()
        mnuGraphVsAlpha.Checked = False
        Display()
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuGraphVsAlpha_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub

    Sub mnuLiftVsDrag_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLiftVsDrag.Click
        On Error GoTo ErrorHandler
        ' The lift-against-drag chart is offered only in viscous mode. Otherwise the click does
        ' nothing.
        If Not mnuViscous.Checked Then Exit Sub

        frmDisplay.Top = Me.Top + 20
        frmDisplay.Left = Me.Left + 20
        frmDisplay.Height = Me.Height - 60
        frmDisplay.Width = (8.5 * Me.Height) / 11

        If FullRegistrationFlag Or StudentRegistrationFlag Or LimitedRegistrationFlag Then
            frmDisplay.mnuPrint.Enabled = True
            frmDisplay.mnuSaveImage.Enabled = True
        Else
            frmDisplay.mnuPrint.Enabled = False
            frmDisplay.mnuSaveImage.Enabled = False
        End If

        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        mnuGraphVsAlpha.Checked = False
        mnuLiftVsDrag.Checked = True
        mnuGraphVelocityVsAirfoil.Checked = False

        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        frmDisplay.ShowDialog()
        Me.Refresh()
        mnuLiftVsDrag.Checked = False
        Display()
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuLiftVsDrag_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same sequence as the other chart handlers, but it clears Print_Flag first and does all
    ''' sizing inside the loaded-data branch.
    ''' </summary>
    Sub mnuGraphVelocityVsAirfoil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphVelocityVsAirfoil.Click
        On Error GoTo ErrorHandler
        If FullRegistrationFlag Or StudentRegistrationFlag Or LimitedRegistrationFlag Then
            frmDisplay.mnuPrint.Enabled = True
            frmDisplay.mnuSaveImage.Enabled = True
        Else
            frmDisplay.mnuPrint.Enabled = False
            frmDisplay.mnuSaveImage.Enabled = False
        End If

        If Foil_Data_Count(Airfoil) = 0 Then
        Else
            Print_Flag = False
            frmDisplay.Top = Me.Top + 20
            frmDisplay.Left = Me.Left + 20
            frmDisplay.Height = Me.Height - 60
            frmDisplay.Width = (8.5 * Me.Height) / 11

            mnuGraphVsAlpha.Checked = False
            mnuLiftVsDrag.Checked = False
            mnuGraphVelocityVsAirfoil.Checked = True
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            frmDisplay.ShowDialog()
            Me.Refresh()
            mnuGraphVelocityVsAirfoil.Checked = False
            Display()
        End If
        Exit Sub


ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuGraphVelocityVsAirfoil_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub


    ''' <summary>
    ''' Renders one landscape page. The output image is produced by running Display with mnuPrint
    ''' checked and reading the clipboard.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim PrintResolutionX, PrintResolutionY As Single
        Dim DestinationSize As SizeF
        Dim PrintSize As Double
        Dim Bmp As Bitmap
        Dim OutputBmp As Bitmap
        Dim PageArea As Rectangle

        Bmp = New Bitmap(Big_Picture.Width - 10, Big_Picture.Height - 10)
        ' A new Bitmap has no resolution under Mono (0 dpi); the framework gives the screen's 96.
        Bmp.SetResolution(96, 96)
        ' MarginBounds are in hundredths of an inch, so the 100-unit margins give one inch on each
        ' side.
        PageArea = e.MarginBounds
        PrintResolutionX = Bmp.HorizontalResolution
        PrintResolutionY = Bmp.VerticalResolution
        PrintSize = 0.95 * PageArea.Width / Bmp.Width
        ' Both sides scale by the same PrintSize, so the aspect ratio stays. The width works out
        ' to 0.95 × width within the margins ÷ DPI, read in inches once PageUnit is Inch. For
        ' example, an 800-pixel bitmap at 96 dpi within margins 900 wide gives PrintSize ≈ 1.07
        ' and about 8.9 inches across.
        DestinationSize = New SizeF(PrintSize * Bmp.Width / PrintResolutionX, PrintSize * Bmp.Height / PrintResolutionY)
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.PageUnit = GraphicsUnit.Inch
        ' The clipboard is cleared first, so the bitmap read back can only come from the Display
        ' call made with mnuPrint checked.
        My.Computer.Clipboard.Clear()
        mnuPrint.Checked = True
        Display()
        mnuPrint.Checked = False
        OutputBmp = My.Computer.Clipboard.GetImage()
        My.Computer.Clipboard.Clear()
        ' The page offsets are divided by 100 because PageUnit is now Inch while MarginBounds are
        ' in hundredths of an inch.
        e.Graphics.DrawImage(OutputBmp, PageArea.Left / 100.0F, PageArea.Top / 100.0F, DestinationSize.Width, DestinationSize.Height)
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Builds a fresh landscape PrintDocument with one-inch margins, wires in
    ''' PrintDocument_PrintPage, and prints only if the print dialog returns OK.
    ''' </summary>
    Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
        Dim MarginValue As Margins
        Dim PrintDocument1 As PrintDocument
        Dim Response As DialogResult
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        Try
            PrintDocument1 = New PrintDocument()
            AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument_PrintPage
            PrintDocument1.DefaultPageSettings.Landscape = True
            MarginValue = New Printing.Margins(100, 100, 100, 100)
            PrintDocument1.DefaultPageSettings.Margins = MarginValue
            PrintDialog1.Document = PrintDocument1
            Response = PrintDialog1.ShowDialog()
            If Response = DialogResult.OK Then
                PrintDocument1.Print()
            End If

        Catch ex As Exception
            MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuPrint_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Boundary-layer plotting needs viscous results, so this click is ignored unless viscous mode
    ''' is checked.
    ''' </summary>
    Sub mnuGraphBoundary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphBoundary.Click
        If mnuViscous.Checked Then
            mnuGraphBoundary.Checked = True
            mnuGraphPressure.Checked = False
            mnuGraphPressure2.Checked = False
            mnuGraphVelocity.Checked = False
            mnuGraphGamma.Checked = False
            If Foil_Data_Count(Airfoil) Then
                Big_Picture.Image = My.Computer.Clipboard.GetImage()
                Me.Refresh()
                Display()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The plot menu items behave as a radio group: each handler checks its own item, clears the
    ''' other four and redraws if something is loaded.
    ''' </summary>
    Sub mnuGraphPressure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphPressure.Click
        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = True
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = False
        mnuGraphGamma.Checked = False
        If Foil_Data_Count(Airfoil) Then
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            Display()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-group behaviour, selecting the second pressure plot used by the Press_Scale2
    ''' branch of the scroll bar.
    ''' </summary>
    Sub mnuGraphPressure2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphPressure2.Click
        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = True
        mnuGraphVelocity.Checked = False
        mnuGraphGamma.Checked = False
        If Foil_Data_Count(Airfoil) Then
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            Display()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-group behaviour, selecting the velocity plot scaled by Velocity_Scale.
    ''' </summary>
    Sub mnuGraphVelocity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphVelocity.Click
        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = True
        mnuGraphGamma.Checked = False
        If Foil_Data_Count(Airfoil) Then
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            Display()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-group behaviour, selecting the vortex-strength plot scaled by Vortex_Scale.
    ''' </summary>
    Sub mnuGraphGamma_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGraphGamma.Click
        mnuGraphBoundary.Checked = False
        mnuGraphPressure.Checked = False
        mnuGraphPressure2.Checked = False
        mnuGraphVelocity.Checked = False
        mnuGraphGamma.Checked = True
        If Foil_Data_Count(Airfoil) Then
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            Display()
        End If

    End Sub

    ''' <summary>
    ''' Switches to Reynolds-number mode and, if an airfoil is loaded, opens the calculator dialog
    ''' and recalculates when it sets Recalculation_Flag.
    ''' </summary>
    Sub mnuReynoldsNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReynoldsNumber.Click
        Dim I, J As Integer


        mnuReynoldsNumber.Checked = True
        mnuConstantLift.Checked = False
        mnuWing.Checked = False


        frmReynoldsNumberCalculator.Top = Me.Top + 20
        frmReynoldsNumberCalculator.Left = Me.Left + 20

        If Foil_Data_Count(Airfoil) Then
            ' Because J runs upward, column 1 is copied from column 0 and then column 2 from the
            ' new column 1, so all three columns end equal to column 0.
            For I = 0 To Num_Alpha
                For J = 1 To 2
                    Alpha(I, J) = Alpha(I, J - 1)
                Next J
            Next I
            Big_Picture.Image = My.Computer.Clipboard.GetImage()
            Me.Refresh()
            frmReynoldsNumberCalculator.ShowDialog()
            Me.Refresh()
            If Recalculation_Flag Then
                Big_Picture.Refresh()
                ' Recalculate_All_Flag is raised only for this Calculate call and lowered right
                ' after.
                Recalculate_All_Flag = True
                Calculate()
                Recalculate_All_Flag = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches to constant-lift mode, with a rollback to the previous menu checks if the dialog is
    ''' closed without requesting recalculation.
    ''' </summary>
    Sub mnuConstantLift_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConstantLift.Click
        Dim K As Integer
        Dim ReynoldsNumber_Saved, ConstantLift_Saved, Wing_Saved As Boolean
        Dim Inviscid_Saved, Viscous_Saved As Boolean

        On Error GoTo ErrorHandler
        ' The five check states are saved before any change, so a cancelled dialog can restore
        ' them exactly.
        ReynoldsNumber_Saved = mnuReynoldsNumber.Checked
        ConstantLift_Saved = mnuConstantLift.Checked
        Wing_Saved = mnuWing.Checked
        Inviscid_Saved = mnuInviscid.Checked
        Viscous_Saved = mnuViscous.Checked
        mnuReynoldsNumber.Checked = False
        mnuConstantLift.Checked = True
        mnuWing.Checked = False

        ' With nothing loaded, the Reynolds-number mode is chosen instead. That handler then only
        ' sets checks and positions its form.
        If Foil_Data_Count(Airfoil) = 0 Then
            mnuReynoldsNumber_Click(mnuReynoldsNumber, New System.EventArgs())
            Exit Sub
        End If
        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        frmConstantLift.ShowDialog()
        Me.Refresh()
        ' Recalculation_Flag still False means the dialog asked for no new calculation, so the
        ' previous mode is put back and the plot redrawn.
        If (Recalculation_Flag = False) Then
            mnuReynoldsNumber.Checked = ReynoldsNumber_Saved
            mnuConstantLift.Checked = ConstantLift_Saved
            mnuWing.Checked = Wing_Saved
            mnuInviscid.Checked = Inviscid_Saved
            mnuViscous.Checked = Viscous_Saved
            Display()
            Exit Sub
        End If

        ' Constant-lift results are treated as viscous, so the mode checks are forced to match
        ' before calculating.
        mnuInviscid.Checked = False
        mnuViscous.Checked = True
        Big_Picture.Refresh()
        ' Every slot in use, 0 to Num_Airfoil − 1, is recalculated, not only the selected one.
        For K = 0 To Num_Airfoil - 1
            Calculate_Constant_Lift(K)
        Next K
        Big_Picture.Refresh()
        Call Rescale_Alpha_Adjust_Bar()
        Call Max_Display()
        Display()
        Recalculation_Flag = False
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuConstantLift_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Wing mode follows the same save, dialog and restore pattern as constant lift, then runs one
    ''' wing calculation across the loaded airfoils.
    ''' </summary>
    Sub mnuWing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWing.Click
        On Error GoTo ErrorHandler
        Dim Inviscid_Saved, Viscous_Saved As Boolean
        Dim ReynoldsNumber_Saved, ConstantLift_Saved, Wing_Saved As Boolean

        ReynoldsNumber_Saved = mnuReynoldsNumber.Checked
        ConstantLift_Saved = mnuConstantLift.Checked
        Wing_Saved = mnuWing.Checked
        Inviscid_Saved = mnuInviscid.Checked
        Viscous_Saved = mnuViscous.Checked

        ' The fallback runs before any check changes, so the saved states need no restoring here.
        If Foil_Data_Count(Airfoil) = 0 Then
            mnuReynoldsNumber_Click(mnuReynoldsNumber, New System.EventArgs())
            Exit Sub
        End If
        mnuReynoldsNumber.Checked = False
        mnuConstantLift.Checked = False
        mnuWing.Checked = True
        mnuInviscid.Checked = False
        mnuViscous.Checked = True

        Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Refresh()
        frmWing.ShowDialog()
        Me.Refresh()
        If (Recalculation_Flag = False) Then
            mnuReynoldsNumber.Checked = ReynoldsNumber_Saved
            mnuConstantLift.Checked = ConstantLift_Saved
            mnuWing.Checked = Wing_Saved
            mnuInviscid.Checked = Inviscid_Saved
            mnuViscous.Checked = Viscous_Saved
            Display()
            Exit Sub
        End If

        Big_Picture.Refresh()
        Call Calculate_Wing_Lift()
        ' On a calculation error all three data counts are zeroed, so every slot counts as
        ' unloaded, and the handler returns without redrawing.
        If ErrorFlag Then
            Foil_Data_Count(0) = 0
            Foil_Data_Count(1) = 0
            Foil_Data_Count(2) = 0
            ErrorFlag = False
            Exit Sub
        End If
        Big_Picture.Refresh()
        Call Rescale_Alpha_Adjust_Bar()
        Call Max_Display()
        Display()
        Recalculation_Flag = False
        ' Clicks the button of the current airfoil so it is selected again after the
        ' recalculation.
        If Airfoil = 0 Then
            btnAirfoil1.PerformClick()
        Else
            If Airfoil = 1 Then
                btnAirfoil2.PerformClick()
            Else
                btnAirfoil3.PerformClick()
            End If
        End If
        Exit Sub

ErrorHandler:
        MsgBox("Error number " & Str(Err.Number) & " has occured in the mnuWing_Click subroutine." & Chr(13) & Chr(10) & "Please report all errors to errors@wingtools.example")
        Exit Sub


    End Sub

End Class
