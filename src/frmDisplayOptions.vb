''' <summary>
''' An options dialog that turns radio-button, checkbox and scrollbar choices into display settings
''' held outside the form: line widths, circle sizes, font size, symbol display and the vertical
''' centre of the active graph. On Load, the controls are set from the current settings and Form1 is
''' redrawn. Each click handler then writes its setting and calls Form1.Display, but only when
''' Foil_Data_Count(Airfoil) is nonzero. The vertical centres are fractions stored as scrollbar
''' values times 1000. UpdateCalcs fills Form1's Big_Picture with white through the clipboard and
''' closes the dialog.
''' </summary>
Friend Class frmDisplayOptions
    Inherits System.Windows.Forms.Form
    Private Sub frmDisplayOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Top = Form1.Top + 20
        Me.Left = Form1.Left + 20
        'Show the last selected values, if this is the first time, start with the default values
        On Error GoTo ErrorHandler
        ' A value outside 1 to 3 leaves none of the three buttons checked.
        If Airfoil_Screen_Width = 1 Then
            Airfoil_Screen_Thin.Checked = True
        ElseIf Airfoil_Screen_Width = 2 Then
            Airfoil_Screen_Medium.Checked = True
        ElseIf Airfoil_Screen_Width = 3 Then
            Airfoil_Screen_Thick.Checked = True
        End If
        If Parameter_Screen_Thin_Width = 1 Then
            Parameter_Screen_Thin.Checked = True
        ElseIf Parameter_Screen_Thin_Width = 2 Then
            Parameter_Screen_Medium.Checked = True
        ElseIf Parameter_Screen_Thin_Width = 3 Then
            Parameter_Screen_Thick.Checked = True
        End If

        ' Only Circle_Screen_Small is tested, because the circle handlers below tie Medium and
        ' Large to it. Small values of 4, 6 and 8 pick the three presets.
        If Circle_Screen_Small = 4 Then
            Circle_Screen_SmallSize.Checked = True
        ElseIf Circle_Screen_Small = 6 Then
            Circle_Screen_MediumSize.Checked = True
        ElseIf Circle_Screen_Small = 8 Then
            Circle_Screen_LargeSize.Checked = True
        End If
        If Screen_Font_Size = 8 Then
            Screen_Font_Small.Checked = True
        ElseIf Screen_Font_Size = 10 Then
            Screen_Font_Medium.Checked = True
        ElseIf Screen_Font_Size = 12 Then
            Screen_Font_Large.Checked = True
        End If
        ' The menu check that wins here picks which centre value the bar shows, and the scroll
        ' handler uses the same order. For example, a centre of 0.45 becomes 450. A product above
        ' 32767 makes CShort fail, which lands in the handler.
        If Form1.mnuGraphBoundary.Checked Then
            VerticalPlacement_Bar.Value = CShort(1000 * Center_Y_Boundary)
        ElseIf Form1.mnuGraphPressure.Checked Then
            VerticalPlacement_Bar.Value = CShort(1000 * Center_Y_PressureGamma)
        ElseIf Form1.mnuGraphVelocity.Checked Or Form1.mnuGraphPressure2.Checked Then
            VerticalPlacement_Bar.Value = CShort(1000 * Center_Y_Velocity)
        Else
            VerticalPlacement_Bar.Value = CShort(1000 * Center_Y_PressureGamma)
        End If
        If mnuSymbolSelected Then
            SymbolChecked.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            SymbolChecked.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' Redraws on open, even when no foil data is loaded.
        Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Airfoil_Screen_Thin_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Screen_Thin.Click
        On Error GoTo ErrorHandler
        ' The redraw is skipped when Foil_Data_Count(Airfoil) is zero, so the new width only takes
        ' effect on a later draw.
        Airfoil_Screen_Width = 1
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Airfoil_Screen_Medium_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Screen_Medium.Click
        On Error GoTo ErrorHandler
        Airfoil_Screen_Width = 2
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Airfoil_Screen_Thick_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Airfoil_Screen_Thick.Click
        On Error GoTo ErrorHandler
        Airfoil_Screen_Width = 3
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Parameter_Screen_Thin_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Parameter_Screen_Thin.Click
        On Error GoTo ErrorHandler
        ' The thick width is kept one above the thin width for each preset: 1/2, 2/3 or 3/4.
        Parameter_Screen_Thin_Width = 1
        Parameter_Screen_Thick_Width = 2
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Parameter_Screen_Medium_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Parameter_Screen_Medium.Click
        On Error GoTo ErrorHandler
        Parameter_Screen_Thin_Width = 2
        Parameter_Screen_Thick_Width = 3
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Parameter_Screen_Thick_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Parameter_Screen_Thick.Click
        On Error GoTo ErrorHandler
        Parameter_Screen_Thin_Width = 3
        Parameter_Screen_Thick_Width = 4
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Circle_Screen_SmallSize_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Screen_SmallSize.Click
        On Error GoTo ErrorHandler
        ' The three circle sizes are set together in steps of 2, from a base of 4, 6 or 8. Load
        ' relies on this when it reads only the small size back.
        Circle_Screen_Small = 4
        Circle_Screen_Medium = 6
        Circle_Screen_Large = 8
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Circle_Screen_MediumSize_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Screen_MediumSize.Click
        On Error GoTo ErrorHandler
        Circle_Screen_Small = 6
        Circle_Screen_Medium = 8
        Circle_Screen_Large = 10
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Circle_Screen_LargeSize_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Screen_LargeSize.Click
        On Error GoTo ErrorHandler
        Circle_Screen_Small = 8
        Circle_Screen_Medium = 10
        Circle_Screen_Large = 12
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Screen_Font_Small_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Screen_Font_Small.Click
        On Error GoTo ErrorHandler
        ' Load maps the sizes 8, 10 and 12 back to these three buttons, so any other value would
        ' check none of them.
        Screen_Font_Size = 8
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Screen_Font_Medium_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Screen_Font_Medium.Click
        On Error GoTo ErrorHandler
        Screen_Font_Size = 10
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub Screen_Font_Large_CheckedChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Screen_Font_Large.Click
        On Error GoTo ErrorHandler
        Screen_Font_Size = 12
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
    
    Private Sub SymbolChecked_CheckStateChanged( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SymbolChecked.CheckStateChanged
        ' Only the flag is set here, with no redraw, so the change shows the next time Form1
        ' draws.
        If Me.SymbolChecked.CheckState = System.Windows.Forms.CheckState.Checked Then
            mnuSymbolSelected = True
        Else
            mnuSymbolSelected = False
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one has no error trap, so a drawing or clipboard failure
    ''' goes to the caller.
    ''' </summary>
    Private Sub UpdateCalcs_Click( ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        Dim bmpCopy As Bitmap
        Dim c_background As New SolidBrush(Color.White)
        Dim g_Screen As System.Drawing.Graphics
        Dim offscreenBuffer As BufferedGraphics
        'Create a BufferedGraphicsContext object for the 
        'default BufferedGraphicsManager object to use.
        Dim currentContext As BufferedGraphicsContext = BufferedGraphicsManager.Current
        Dim g_Target As System.Drawing.Graphics = Form1.Big_Picture.CreateGraphics()
        ' The buffer is allocated for Big_Picture's display rectangle, so it covers only the
        ' client area.
        offscreenBuffer = currentContext.Allocate(g_Target, Form1.Big_Picture.DisplayRectangle)
        offscreenBuffer.Graphics.FillRectangle(c_background, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))
        ' This first render paints the white fill straight onto Big_Picture.
        offscreenBuffer.Render(g_Target)
        ' The bitmap is 10 pixels narrower and shorter than the picture box. Rendering into it
        ' crops the buffer to that size.
        bmpCopy = New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
        ' The clipboard is cleared before the bitmap is written, so the GetImage call below sees
        ' only this image. Anything the user had copied is lost.
        My.Computer.Clipboard.Clear()
        g_Screen = System.Drawing.Graphics.FromImage(bmpCopy)
        Try
            offscreenBuffer.Render(g_Screen)
            My.Computer.Clipboard.SetImage(bmpCopy)
        Finally
            ' The Finally block disposes the bitmap's Graphics even if clipboard access throws.
            ' The buffer, target and brush are only disposed when no exception occurs.
            If Not g_Screen Is Nothing Then DirectCast(g_Screen, System.IDisposable).Dispose()
        End Try
        offscreenBuffer.Dispose()
        g_Target.Dispose()
        c_background.Dispose()
        ' The picture box's image comes back from the clipboard, not straight from bmpCopy.
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reverses the Load mapping: the scroll value divided by 1000 becomes the centre of whichever
    ''' graph is active. For example, NewValue 450 gives 0.45, since "/" produces a fraction.
    ''' </summary>
    Private Sub VerticalPlacement_Bar_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VerticalPlacement_Bar.Scroll
        On Error GoTo ErrorHandler
        If Form1.mnuGraphBoundary.Checked = True Then
            Center_Y_Boundary = eventArgs.NewValue / 1000
        ElseIf Form1.mnuGraphPressure.Checked = True Then
            Center_Y_PressureGamma = eventArgs.NewValue / 1000
        ElseIf Form1.mnuGraphVelocity.Checked Or Form1.mnuGraphPressure2.Checked Then
            Center_Y_Velocity = eventArgs.NewValue / 1000
        Else
            Center_Y_PressureGamma = eventArgs.NewValue / 1000
        End If
        ' The redraw happens on every scroll event while foil data exists.
        If Foil_Data_Count(Airfoil) Then Form1.Display()
        Exit Sub
ErrorHandler: 
    End Sub
End Class
