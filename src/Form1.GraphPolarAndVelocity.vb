' Draws two kinds of chart onto the display picture during a paint event, using Graphics from the
' supplied PaintEventArgs. GraphPolar plots lift against drag for each airfoil. It first scans the
' coefficient tables to choose rounded axis limits, then draws each airfoil's curve with optional
' markers, then grid lines and header text. GraphVelocity plots normalized surface velocity for
' every second angle of attack on fixed axes. Both methods store their axis limits in the shared
' Lower, Upper, LeftSide and RightSide values and pass them to the grid-line helpers, and each
' releases its pen, brush, font and format on both the normal and the error exit.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub GraphPolar(ByRef e As Windows.Forms.PaintEventArgs)
        Dim ib, [is], il, ii, ij, k As Integer
        Dim gap, hmid As Integer
        Dim sb As System.Drawing.SolidBrush
        Dim p As System.Drawing.Pen
        Dim rec As System.Drawing.Rectangle
        Dim foil As Integer
        Dim t0 As Integer
        Dim drymin(3), drymax(3) As Double
        Dim liftmin, draglo, top, bottom, gridval, stepsize As Double
        Dim result As String
        p = New System.Drawing.Pen(Color.FromArgb(255, 0, 0, 0))
        Dim vFont As Font = New System.Drawing.Font("Arial", Screen_Font_Size)
        Dim drawFormat As New StringFormat
        sb = New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        ' Text rectangle is one font line high and starts half a line down; X, Y and Width are
        ' reassigned later for each string.
        rec = New Rectangle(frmDisplay.Picture1.Left, 0.5 * vFont.GetHeight, frmDisplay.Picture1.Width, vFont.GetHeight)

        p.Width = Parameter_Screen_Thin_Width   'This sets the line width

        drawFormat.Alignment = StringAlignment.Center

        'Find the lift coefficient extrema
        on error goto error_GraphPolar
        ' Colour step for the airfoils: green = 1 - foil*ib gives 1, 86 and 171 for foils 0, 1 and
        ' 2, so each curve is a different shade.
        ib = -85
        ' Seeded from the first point of foil 0 so the scan below finds the lowest lift over every
        ' airfoil, while drymin(foil) ends up holding each airfoil's highest lift.
        liftmin = Lift_Coef(0,0)
        for foil=0 to Num_Airfoil-1
            drymin(foil)=Lift_Coef(0,foil)
            for il=0 to Num_Alpha
                if Lift_Coef(il,foil)<liftmin then liftmin = Lift_Coef(il,foil)
                if Lift_Coef(il,foil)>drymin(foil) then drymin(foil) = Lift_Coef(il,foil)
            next il
        next foil
        ' drymin(3) becomes the largest lift over all airfoils, never below 0.
        drymin(3) = 0.0
        for foil=0 to Num_Airfoil-1
            if drymin(3)<drymin(foil) then drymin(3)=drymin(foil)
        next foil
        ' Lower snaps down to the next step of 0.4, stopping at -1.6; for example, a minimum lift
        ' of -0.55 passes the -0.4 test and fails it, then gives -0.8.
        lower=CSng(liftmin)
        if Lower>0 then lower=0.0 : goto found_lower
        if Lower>-0.4 then lower=-0.4 : goto found_lower
        if Lower>-0.8 then lower=-0.8 : goto found_lower
        if Lower>-1.2 then lower=-1.2 : goto found_lower
        lower=-1.6

        found_lower:
        ' Upper is the peak lift plus 0.1, rounded so that the span from Lower is a whole number
        ' of 0.4 steps; for example, peak 1.45 and Lower -0.8 give 1.55, then
        ' CInt((2.35+0.399)/0.4)=CInt(6.87)=7, so Upper=2.0.
        upper = CSng((drymin(3)+0.1)*10.0/10.0)
        upper = CSng(lower + CInt( (upper - lower + 0.399)/0.4 )*0.4)
        '
        'Find the drag coefficient extrema
        draglo = Drag_coef(0,0)
        ' drymax(foil) collects each airfoil's largest drag up to the point of its peak lift;
        ' assigning Num_Alpha to the counter ends the For loop early once the peak is reached.
        for foil=0 to Num_Airfoil-1
            drymax(foil) = Drag_Coef(0,foil)
            for il=1 to Num_Alpha-1
                if Drag_Coef(il,foil) > drymax(foil) then drymax(foil) = Drag_Coef(il,foil)
                if Drag_Coef(il,foil) < draglo then draglo = Drag_Coef(il,foil)
                if Lift_Coef(il,foil)=drymin(foil) then
                    il=Num_Alpha        'Lift no longer increases, so get "out" of the loop
                end if
            next il
        next foil
        drymax(3) = 0.0
        for foil=0 to Num_Airfoil-1
            if drymax(3) < drymax(foil) then drymax(3) = drymax(foil)
        next foil
        ' Drag axis widened by 0.001 each side, then the span is rounded to 0.004 steps; for
        ' example, drag 0.006 to 0.0205 gives LeftSide 0.005, CInt(5.12)=5 steps, RightSide 0.025.
        leftside = (draglo-0.001)*1000.0/1000.0
        RightSide = (drymax(3)+0.001)*1000.0/1000.0
        RightSide = LeftSide + CInt( (RightSide - LeftSide + 0.00399)/0.004 )*0.004

        'Draw the polar curve for each airfoil
        for foil=0 to Num_Airfoil-1
            'Select color for airfoil
            p.Color = Color.FromArgb(255, 0, 1-foil*ib, 0)
            ' The brush matches the pen so that the circles share the curve colour.
            sb.Color = Color.FromArgb(255, 0, 1-foil*ib, 0)
            ' gap and hmid are the half width and half height of the triangle or square markers;
            ' circles for foil 0 size themselves from circle_screen_small directly.
            if foil = 1 then
                gap = 1.414*circle_screen_small/2.0 : hmid = circle_screen_small/2
            else if foil = 2 then
                gap = circle_screen_small/2 : hmid = circle_screen_small/2
            end if

            'Find lower surface lift curve break down point
            il=0
            ' Skips the leading points where lift still falls, so the curve starts at the
            ' lowest-lift point.
            do while (Lift_Coef(il,foil)>Lift_Coef(il+1,foil))
                il=il+1
            loop
            ' top and bottom are fractions of the drag and lift axis ranges, 0 at LeftSide or
            ' Lower and 1 at RightSide or Upper.
            top=(Drag_Coef(il,foil)-leftside)/(RightSide-leftside)
            bottom=(Lift_Coef(il,foil)-lower)/(Upper-lower)
            'Now convert this lift and drag point to screen coordinates
            t0=(0.8*top+0.1)*frmDisplay.Picture1.Width
            ij=(0.95-0.8*bottom)*frmDisplay.Picture1.Height
            ' Each pass draws the segment from the previous point (t0, ij) to the next point
            ' ([is], k).
            do while il<Num_Alpha
                il=il+1
                top=(Drag_Coef(il,foil)-leftside)/(RightSide-leftside)
                bottom=(Lift_Coef(il,foil)-lower)/(Upper-lower)
                'Now convert this lift and drag point to screen coordinates
                [is]=(0.8*top+0.1)*frmDisplay.Picture1.Width
                k=(0.95-0.8*bottom)*frmDisplay.Picture1.Height

                ' Segments past this airfoil's recorded maximum drag are skipped, but the previous
                ' point still advances.
                if Drag_Coef(il,foil)<=drymax(foil) then
                    ' Connect the points with a line
                    e.Graphics.DrawLine(p,t0,ij,[is],k)

                    ' Markers are drawn at both ends of each segment, so inner points are drawn
                    ' twice.
                    If mnuSymbolSelected Then
                        ' Put a square or circle at each Angle of Attack
                        if foil = 0 then            'Draw circles
                            e.Graphics.FillEllipse(sb, New Rectangle(t0-circle_screen_small/2,ij-circle_screen_small/2,circle_screen_small,circle_screen_small))
                            e.Graphics.FillEllipse(sb, New Rectangle([is]-circle_screen_small/2,k-circle_screen_small/2,circle_screen_small,circle_screen_small))
                        else if foil = 1 then       'Draw triangles
                            ' Triangle with its apex above the point and its base below it.
                            e.Graphics.DrawLine(p,t0,ij-hmid,t0+gap,ij+hmid)        'Draw a triangle
                            e.Graphics.DrawLine(p,t0+gap,ij+hmid,t0-gap,ij+hmid)
                            e.Graphics.DrawLine(p,t0-gap,ij+hmid,t0,ij-hmid)
                            e.Graphics.DrawLine(p,[is],k-hmid,[is]+gap,k+hmid)          'Draw a triangle
                            e.Graphics.DrawLine(p,[is]+gap,k+hmid,[is]-gap,k+hmid)
                            e.Graphics.DrawLine(p,[is]-gap,k+hmid,[is],k-hmid)
                        else                        'Draw squares
                            e.Graphics.DrawLine(p,t0-gap,ij-hmid,t0+gap,ij-hmid)   'Draw a square
                            e.Graphics.DrawLine(p,t0+gap,ij-hmid,t0+gap,ij+hmid)
                            e.Graphics.DrawLine(p,t0+gap,ij+hmid,t0-gap,ij+hmid)
                            e.Graphics.DrawLine(p,t0-gap,ij+hmid,t0-gap,ij-hmid)
                            e.Graphics.DrawLine(p,[is]-gap,k-hmid,[is]+gap,k-hmid)      'Draw a square
                            e.Graphics.DrawLine(p,[is]+gap,k-hmid,[is]+gap,k+hmid)
                            e.Graphics.DrawLine(p,[is]+gap,k+hmid,[is]-gap,k+hmid)
                            e.Graphics.DrawLine(p,[is]-gap,k+hmid,[is]-gap,k-hmid)
                        End If
                    End If
                end if
                ' The current point becomes the start of the next segment.
                t0=[is]
                ij=k
                ' The curve ends at the airfoil's peak lift, which leaves out the post-stall
                ' points.
                if Lift_Coef(il,foil)>=drymin(foil) then
                    exit do         'Lift no longer increases, so get "out" of the loop
                end if
            loop
        Next foil

        'Draw the vertical grid lines
        gridval = leftside
        ' The drag grid uses steps of 0.004, or 0.008 when the axis reaches past 0.1, to keep the
        ' labels apart.
        stepsize = 0.004
        if RightSide > 0.1 then stepsize = 0.008
        ' Running to RightSide+stepsize lets the line at RightSide itself be drawn even when the
        ' float sum lands slightly above it.
        do while gridval < RightSide+stepsize
            top=(gridval-leftside)/(RightSide-leftside)
            Plot_Vertical_Grid_Line(e, top, gridval, upper, lower, RightSide, LeftSide, 0, 0, 0)
            gridval=gridval+stepsize
        loop

        'Draw the horizontal grid lines
        gridval = lower
        ' Lift grid lines every 0.4 match the 0.4 rounding of Lower and Upper.
        do while gridval<=upper
            bottom=(gridval-lower)/(upper-lower)
            Plot_Horizontal_Grid_Line_Left(e, bottom, gridval, upper, lower, RightSide, LeftSide, 0, 0, 0)
            gridval=gridval+.4
        loop

        For foil = 0 To Num_Airfoil - 1
            sb.Color = Color.FromArgb(255, 0, 1 - foil * ib, 0)    'Set color for the airfoil header string
            ' Each airfoil header is centred in its own equal column across the middle 80% of the
            ' width; for example, 3 airfoils on a 900-pixel picture give 240-pixel columns
            ' starting at 90, 330 and 570.
            ii = 0.8 * frmDisplay.Picture1.Width / Num_Airfoil
            rec.X = 0.1 * frmDisplay.Picture1.Width + foil * ii
            rec.Width = ii
            il = 0
            result = Header(foil)
            rec.Y = (il + 0.2) * vFont.GetHeight
            e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
            ' In wing mode a second line per airfoil shows its Reynolds number range from the
            ' first to the last angle.
            If mnuWing.Checked Then
                il = il + 1
                result = Format$(Reynolds(0, foil), "0.00e+00") + " - " + Format$(Reynolds(Num_Alpha, foil), "0.00e+00")
                rec.Y = (il + 0.2) * vFont.GetHeight
                e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
            End If
        Next foil

        ' The remaining lines span the full plot width; il continues from the header rows so that
        ' they stack below them.
        rec.X = 0.1 * frmDisplay.Picture1.Width            'First line starts at 0.1 of Picture1's width
        rec.Width = 0.8 * frmDisplay.Picture1.Width
        sb.Color = Color.FromArgb(255, 0, 0, 0)   'Set color for the Reynolds Number string

        ' Only one Reynolds line is printed: the constant-lift range, or the single value when
        ' wing mode has not already shown ranges.
        if mnuViscous.Checked then   'Only include Reynolds Number if calculating viscous case
            if mnuConstantLift.Checked then   'Print Reynolds number range
                il = il + 1
                result = "Constant Lift Reynolds Number: " + _
                    format$(reynolds(0,0),"0.00e+00") + " to " + _
                    format$(reynolds(Num_Alpha,0),"0.00e+00")
                rec.Y = (il + 0.2) * vFont.GetHeight
                e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
                ' Skips the single-value line because the range line replaces it.
                goto reynolds_string_finished
            end if

            If (Not mnuWing.Checked) Then
                il = il + 1
                result = "Reynolds Number: " + FormatNumber(Reynolds(0, Airfoil), 0)
                rec.Y = (il + 0.2) * vFont.GetHeight
                e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
            End If

            reynolds_string_finished:

            ' The transition and roughness line appears only when a transition location is less
            ' than 1.0 x/c or the roughness is non-zero; each part is added only if it applies.
            If (Lower_LaminarTurbulent_Transition < 1.0) Or _
               (Upper_LaminarTurbulent_Transition < 1.0) Or _
               (Roughness <> 0.0) Then
                il = il + 1
                result = ""
                If Roughness <> 0.0 Then
                    result = result + "Roughness factor: " + FormatNumber(Roughness, 2) + "  "
                End If
                If Lower_LaminarTurbulent_Transition < 1.0 Then
                    result = result + "Lower transition: " + FormatNumber(Lower_LaminarTurbulent_Transition, 3) + " x/c  "
                End If
                If Upper_LaminarTurbulent_Transition < 1.0 Then
                    result = result + "Upper transition: " + FormatNumber(Upper_LaminarTurbulent_Transition, 3) + " x/c"
                End If
                rec.Y = (il + 0.2) * vFont.GetHeight
                e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
            End If
        end if

        ' The Mach number is the free-stream value divided by a speed computed from MSL; with a
        ' single Reynolds number only the first angle's value is shown.
        If mnuKarmanTsien.Checked Then    'Print Mach Number range
            il = il + 1
            if mnuReynoldsNumber.Checked then       'Display the single Mach number value
                result = "Mach Number: " + _
                    FormatNumber(Free_Stream(0,Airfoil)/Math.Pow(2403.0835*(59.0-0.00356616*MSL+459.688),0.5),3)
            else
                result = "Mach Number Range: " + _
                    FormatNumber(Free_Stream(0,Airfoil)/Math.Pow(2403.0835*(59.0-0.00356616*MSL+459.688),0.5),3) + _
                    " to " + _
                    FormatNumber(Free_Stream(Num_Alpha,Airfoil)/Math.Pow(2403.0835*(59.0-0.00356616*MSL+459.688),0.5),3)
            end if
            rec.Y = (il + 0.2) * vFont.GetHeight
            e.Graphics.DrawString(result, vFont, sb, rec, drawFormat)
        End If

        p.Dispose()
        sb.Dispose()
        vFont.Dispose()
        drawFormat.Dispose()
        ' Leaves before the error label so that the handler runs only when an error occurs.
        exit sub

        'Something happened to cause an error in the GraphPolar subroutine
        error_GraphPolar:
        ' Reports the error number, then still disposes the drawing objects.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphPolar subroutine." & Chr(13) & Chr(10) & "Please report all errors to support@software-vendor.example")
        p.Dispose()
        sb.Dispose()
        vFont.Dispose()
        drawFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Plots velocity divided by free-stream velocity over the airfoil surface for every second
    ''' angle of attack, on fixed axes, then adds grid lines and a title block.
    ''' </summary>
    Public Sub GraphVelocity(ByRef e As Windows.Forms.PaintEventArgs)
        Dim ib As Integer
        Dim sb As System.Drawing.SolidBrush
        Dim p As Pen = New Pen(Color.FromArgb(255, 0, 0, 0))
        Dim ia, ij As Integer
        Dim s1 As String
        Dim FontToUse As Font = New Font("Arial", Screen_Font_Size)
        Dim drawFormat As StringFormat = New StringFormat
        sb = New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        Dim rec As Rectangle = New Rectangle(0, 0.2 * FontToUse.GetHeight, frmDisplay.Picture1.Width, 4 * FontToUse.GetHeight)
        Dim xfrac, yfrac As Double

        p.Width = Parameter_Screen_Thin_Width   'This sets the line width

        drawFormat.Alignment = StringAlignment.Center

        ' Find the extrema for the curves.
        on error goto error_GraphVelocity
        ' Fixed ranges: x from -0.5 to 0.5 and v/V from -3 to 3; these shared values feed
        ' Plot_VS_Airfoil and the grid helpers.
        RightSide = 0.5
        LeftSide = -0.5
        Lower = -3.0
        Upper = 3.0

        ' Draw the velocity curves
        for ia = 0 to Num_Alpha step 2
            ' Colour value falls from 255 at the first angle to 0 at the last; for example, ia=4
            ' of Num_Alpha=10 gives 153.
            ib = 255.0 - 255.0 * (ia / Num_Alpha)

            'Calculate the velocity normalized by the free-stream value
            for ij=1 to 2*foil_data_count(airfoil)-1
                ' Points 1 to 2*foil_data_count-1 are divided by that angle's free-stream value
                ' into VelPlot, which is then passed to the plotting call.
                VelPlot(ij)=Velocity(ij,ia,airfoil)/Free_Stream(ia,airfoil)
            next ij
            Plot_VS_Airfoil(e,ia,Upper,Lower,RightSide,LeftSide,ib,VelPlot)
        next ia

        'Draw the vertical grid lines
        xfrac = 0.0
        ' Six vertical lines at fractions 0, 0.2 … 1.0, labelled 0, 20 … 100.
        for ij=0 to 100 step 20
            Plot_Vertical_Grid_Line(e,xfrac,CDbl(ij),Upper,Lower,RightSide,LeftSide,0,0,0)
            xfrac = xfrac + 0.2
        next ij

        'Draw the horizontal grid lines
        Plot_Horizontal_Grid_Line_Left(e,0.5,0,Upper,Lower,RightSide,LeftSide,0,0,0)
        ' Lines above the middle line at v/V = 1, 2 and 3; for example, ij=2 gives fraction
        ' (2+3)/6 = 0.833.
        for ij=1 to CInt(Upper)
            yfrac=(ij-Lower)/(Upper-Lower)
            Plot_Horizontal_Grid_Line_Left(e,yfrac,CDbl(ij),Upper,Lower,RightSide,LeftSide,0,0,0)
        next ij
        ' Lines below the middle sit at fractions 0, 1/6 and 2/6 for ij = -3, -2 and -1, but they
        ' carry the labels 3+ij, which are 0, 1 and 2.
        for ij=CInt(Lower) to -1
            yfrac=(ij-Lower)/(Upper-Lower)
            Plot_Horizontal_Grid_Line_Left(e,yfrac,3+ij,Upper,Lower,RightSide,LeftSide,0,0,0)
        next ij

        'Put text onto plot
        rec.Y = 0.5899999999999999 * frmDisplay.Picture1.Height                                                'Draw a lower surface string
        ' Labels are placed at fixed fractions of the height, about 59% down for the lower surface
        ' and 19% down for the upper surface.
        e.Graphics.DrawString("Lower Surface", FontToUse, sb, rec, drawFormat)

        rec.Y = 0.18999999999999995 * frmDisplay.Picture1.Height                                                'Draw an upper surface string
        e.Graphics.DrawString("Upper Surface", FontToUse, sb, rec, drawFormat)

        rec.Y = 0.2 * FontToUse.GetHeight
        ' The title block is one centred multi-line string: the header, the chart name, then the
        ' plotted angles.
        s1 = Header(Airfoil) + vbCrLf + "v/V vs Angle of Attack" & vbCrLf              'Add title

        'List every other angle of attack
        for ia=0 to Num_Alpha step 2
            ' Angles are converted by dividing by Degree, shown with one decimal and a degree sign
            ' (Chr(176)), and only every second angle is listed to match the curves.
            s1=s1 + FormatNumber(Alpha(ia,airfoil)/Degree,1) + Chr(176) + " "
        next ia
        s1 = s1 + vbCrLf 'Add a carriage return

        ' The Mach text uses the same formula as GraphPolar and is a single value or a range from
        ' the first to the last angle.
        If mnuKarmanTsien.Checked Then
            If mnuReynoldsNumber.Checked Then       'Display the single Mach number value
                s1 = s1 + "Mach Number: " + _
                     FormatNumber(Free_Stream(0, Airfoil) / Math.Pow(2403.0835 * (59.0 - 0.00356616 * MSL + 459.688), 0.5), 3)
            Else
                s1 = s1 + "Mach Number Range: " + _
                    FormatNumber(Free_Stream(0, Airfoil) / Math.Pow(2403.0835 * (59.0 - 0.00356616 * MSL + 459.688), 0.5), 3) + _
                    " to " + _
                    FormatNumber(Free_Stream(Num_Alpha, Airfoil) / Math.Pow(2403.0835 * (59.0 - 0.00356616 * MSL + 459.688), 0.5), 3)
            End If
        End If

        e.Graphics.DrawString(s1, FontToUse, sb, rec, drawFormat)

        p.Dispose()
        FontToUse.Dispose()
        drawFormat.Dispose()
        sb.Dispose()
        ' Exits before the error label so that the handler runs only on error.
        exit sub

        'Something happened to cause an error in the GraphVelocity subroutine
        error_GraphVelocity:
        ' Shows the error number, then releases the same drawing objects as the normal exit.
        MsgBox("Error number " & Str(Err.Number) & " has occured in the GraphVelocity subroutine." & Chr(13) & Chr(10) & "Please report all errors to support@software-vendor.example")
        p.Dispose()
        FontToUse.Dispose()
        drawFormat.Dispose()
        sb.Dispose()
    End Sub

End Class
