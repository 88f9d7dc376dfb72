' Shows a results plot and lets the user probe it with the mouse. The picture box's Paint handler
' hands drawing to Form1's graph routine for whichever plot menu is checked. Redraw draws the same
' plot into an off-screen buffer, shows it, and copies it to the clipboard when the Save or Print
' item is checked. Holding the left button inside the plot area places and shows
' frmResultsSpecific with values for the pointed spot, and releasing the button hides it. The
' pointer handlers fill the shared plot-area bounds before the label routines read them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Print and Save start disabled in InitializeComponent; Redraw reads their Checked state to
    ''' decide whether to copy the plot to the clipboard.
    ''' </summary>
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveImage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisplay))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.MainMenu1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.mnuSaveImage, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(304, 24)
        Me.MainMenu1.TabIndex = 1
        '
        'mnuPrint
        '
        Me.mnuPrint.Enabled = False
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(44, 20)
        Me.mnuPrint.Text = "&Print"
        '
        'mnuSaveImage
        '
        Me.mnuSaveImage.Enabled = False
        Me.mnuSaveImage.Name = "mnuSaveImage"
        Me.mnuSaveImage.Size = New System.Drawing.Size(43, 20)
        Me.mnuSaveImage.Text = "&Save"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'Picture1
        '
        Me.Picture1.AccessibleRole = System.Windows.Forms.AccessibleRole.Graphic
        Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(16, 24)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(273, 313)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = False
        Me.Picture1.WaitOnLoad = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'frmDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(304, 362)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisplay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Results"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
#End Region

    ''' <summary>
    ''' Pixel bounds of the area that answers the pointer, refilled on each press or move from the
    ''' picture size. With a 273x313 box: X 27 to 246, Y 47 to 297, after rounding on Integer
    ''' assignment.
    ''' </summary>
    Private Y1Mouse, X1Mouse, X2Mouse, Y2Mouse As Integer

    ''' <summary>
    ''' Opens a help page from the Help folder under Current_Directory, chosen by which plot menu on
    ''' Form1 is checked; the ShellExecute result in r is not examined.
    ''' </summary>
    Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        Const SW_SHOWNORMAL As Short = 1 'Constant for opening the help file
        Dim r As Integer 'Ignore this, it has to due with the API stuff

        If Form1.mnuGraphVsAlpha.Checked = True Then
            r = ShellExecute(0, vbNullString, "HelpAOAPlot.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
        ElseIf Form1.mnuLiftVsDrag.Checked = True Then
            r = ShellExecute(0, vbNullString, "HelpDragPolar.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
        Else
            r = ShellExecute(0, vbNullString, "HelpVelocity.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name this handles Picture1.Paint, so every repaint of the box draws the plot for
    ''' the checked menu through Form1.
    ''' </summary>
    Private Sub frmDisplay_Load(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        If Form1.mnuGraphVsAlpha.Checked = True Then
            Form1.GraphAlpha(e)
        ElseIf Form1.mnuGraphVelocityVsAirfoil.Checked = True Then
            Form1.GraphVelocity(e)
        Else
            Form1.GraphPolar(e)
        End If
    End Sub

    ''' <summary>
    ''' Allocates a buffer the size of the picture box, clears it to white, draws the chosen plot
    ''' into it, then renders it onto the box. The buffer, target graphics and brush are released at
    ''' the end.
    ''' </summary>
    Private Sub Redraw()
        Dim ARGB As New SolidBrush(Color.White)
        Dim myContext As BufferedGraphicsContext
        Dim myBuffer As BufferedGraphics
        myContext = BufferedGraphicsManager.Current
        Dim targetGraphics As Graphics = Picture1.CreateGraphics
        myBuffer = myContext.Allocate(targetGraphics, Picture1.DisplayRectangle)
        myBuffer.Graphics.FillRectangle(ARGB, New Rectangle(0, 0, Picture1.Width, Picture1.Height))
        If Form1.mnuGraphVsAlpha.Checked = True Then
            Call GraphAlpha(myBuffer)
        ElseIf Form1.mnuGraphVelocityVsAirfoil.Checked = True Then
            Call GraphVelocity(myBuffer)
        Else
            Call GraphPolar(myBuffer)
        End If
        Using renderGraphics As Graphics = Picture1.CreateGraphics
            myBuffer.Render(renderGraphics)
        End Using

        ' Either menu item being checked renders the same buffer into a bitmap 10 pixels smaller
        ' in each dimension and puts it on the clipboard.
        If mnuSaveImage.Checked = True Or mnuPrint.Checked = True Then
            Using myBitmap As New Bitmap(Picture1.Width - 10, Picture1.Height - 10)
                Using myGraphics As Graphics = Graphics.FromImage(myBitmap)
                    myBuffer.Render(myGraphics)
                    My.Computer.Clipboard.SetImage(myBitmap)
                End Using
            End Using
        End If
        myBuffer.Dispose()
        targetGraphics.Dispose()
        ARGB.Dispose()
    End Sub

    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        ' MouseButtons.Left is &H100000, so integer division gives 1 only for the left button.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        Dim FormHeight As Integer

        ' Any runtime error jumps to the label at the end, so the handler quietly stops.
        On Error GoTo Error_Renamed
        ' The plot is redrawn on every move, whichever button is held, wiping the selection line
        ' drawn by the previous move.
        Call Redraw()
        If Button <> 1 Then Exit Sub
        X1Mouse = 0.1 * Picture1.Width
        X2Mouse = 0.9 * Picture1.Width
        Y1Mouse = 0.15 * Picture1.Height
        Y2Mouse = 0.95 * Picture1.Height

        ' A point outside the plot area hides the popup instead of labelling it.
        If X < X1Mouse Or X > X2Mouse Or Y < Y1Mouse Or Y > Y2Mouse Then
            frmResultsSpecific.Visible = False
            Exit Sub
        End If

        ' Size and position are set only when the popup first appears, so it stays put while the
        ' pointer moves. With 2 airfoils the width is 130 + 2*90 = 310, centred horizontally on
        ' this form.
        If frmResultsSpecific.Visible = False Then
            frmResultsSpecific.Top = Me.Top
            If Form1.mnuGraphVsAlpha.Checked = True Or Form1.mnuLiftVsDrag.Checked = True Then
                frmResultsSpecific.Width = 130 + Num_Airfoil * 90
            Else
                frmResultsSpecific.Width = 180
            End If
            frmResultsSpecific.Left = Me.Left + (Me.Width - frmResultsSpecific.Width) / 2
        End If

        ' The label routine writes the popup text and returns the height it needs through
        ' FormHeight.
        If Form1.mnuGraphVsAlpha.Checked = True Then
            Call mnuGraphVsAlphaLabel(X, Y, FormHeight)
        ElseIf Form1.mnuLiftVsDrag.Checked = True Then
            Call mnuLiftVsDragLabel(X, Y, FormHeight)
        Else
            Call mnuGraphVelocityVsAirfoilLabel(X, Y, FormHeight)
            ' For the velocity plot the popup goes above the form's middle when the pointer is in
            ' the lower half of the plot area, and below it otherwise, so it does not cover the
            ' spot being probed.
            If Y > (Y1Mouse + Y2Mouse) / 2 Then
                frmResultsSpecific.Top = Me.Top + 0.55 * Me.Height - frmResultsSpecific.Height
            Else
                frmResultsSpecific.Top = Me.Top + 0.575 * Me.Height
            End If
            If frmResultsSpecific.Visible = False Then frmResultsSpecific.Height = 220 * (1 + Num_Alpha / 2) + 900
        End If

        ' Height is taken from the label routine only as the popup is first shown.
        If frmResultsSpecific.Visible = False Then
            frmResultsSpecific.Height = FormHeight
            If Form1.mnuGraphVelocityVsAirfoil.Checked = True Then
                If Y > (Y1Mouse + Y2Mouse) / 2 Then
                    frmResultsSpecific.Top = Me.Top + 0.55 * Me.Height - frmResultsSpecific.Height
                Else
                    frmResultsSpecific.Top = Me.Top + 0.575 * Me.Height
                End If
            End If
            frmResultsSpecific.Visible = True
            frmResultsSpecific.BringToFront()
        End If
        Exit Sub
Error_Renamed:
    End Sub
    ''' <summary>
    ''' Same steps as the move handler, so a single left click inside the plot shows values at once.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        Dim FormHeight As Integer

        On Error GoTo Error_Renamed
        Call Redraw()
        If Button <> 1 Then Exit Sub
        X1Mouse = 0.1 * Picture1.Width
        X2Mouse = 0.9 * Picture1.Width
        Y1Mouse = 0.15 * Picture1.Height
        Y2Mouse = 0.95 * Picture1.Height

        If X < X1Mouse Or X > X2Mouse Or Y < Y1Mouse Or Y > Y2Mouse Then
            frmResultsSpecific.Visible = False
            Exit Sub
        End If

        If frmResultsSpecific.Visible = False Then
            frmResultsSpecific.Top = Me.Top
            If Form1.mnuGraphVsAlpha.Checked = True Or Form1.mnuLiftVsDrag.Checked = True Then
                frmResultsSpecific.Width = 130 + Num_Airfoil * 90
            Else
                frmResultsSpecific.Width = 180
            End If
            frmResultsSpecific.Left = Me.Left + (Me.Width - frmResultsSpecific.Width) / 2
        End If

        If Form1.mnuGraphVsAlpha.Checked = True Then
            Call mnuGraphVsAlphaLabel(X, Y, FormHeight)
        ElseIf Form1.mnuLiftVsDrag.Checked = True Then
            Call mnuLiftVsDragLabel(X, Y, FormHeight)
        Else
            Call mnuGraphVelocityVsAirfoilLabel(X, Y, FormHeight)
            If Y > (Y1Mouse + Y2Mouse) / 2 Then
                frmResultsSpecific.Top = Me.Top + 0.55 * Me.Height - frmResultsSpecific.Height
            Else
                frmResultsSpecific.Top = Me.Top + 0.575 * Me.Height
            End If
            If frmResultsSpecific.Visible = False Then frmResultsSpecific.Height = 220 * (1 + Num_Alpha / 2) + 900
        End If

        If frmResultsSpecific.Visible = False Then
            frmResultsSpecific.Height = FormHeight
            If Form1.mnuGraphVelocityVsAirfoil.Checked = True Then
                If Y > (Y1Mouse + Y2Mouse) / 2 Then
                    frmResultsSpecific.Top = Me.Top + 0.55 * Me.Height - frmResultsSpecific.Height
                Else
                    frmResultsSpecific.Top = Me.Top + 0.575 * Me.Height
                End If
            End If
            frmResultsSpecific.Visible = True
            frmResultsSpecific.BringToFront()
        End If
        Exit Sub
Error_Renamed:
    End Sub
    ''' <summary>
    ''' Releasing any button hides the popup and redraws to remove the selection line.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        frmResultsSpecific.Visible = False
        Call Redraw()
    End Sub
    ''' <summary>
    ''' Builds the popup text for the velocity plot: the chord position under the pointer, then one
    ''' line per second angle of attack giving the velocity there.
    ''' </summary>
    Private Sub mnuGraphVelocityVsAirfoilLabel(ByRef X As Integer, ByRef Y As Integer, ByRef FormHeight As Integer)
        Dim i As Integer
        Dim ChordLong, Text1 As String
        Dim i1, i2 As Integer
        Dim XChord As Double
        Dim ChordLocPointOnSurf As Boolean
        On Error GoTo Error_Renamed

        ' Converts pointer x into percent of chord across the plot area. With bounds 27 to 246 and
        ' X = 136: 100*109/219 is about 49.77, shown as 49.8.
        XChord = 100 * (X - X1Mouse) / (X2Mouse - X1Mouse)
        ChordLong = FormatNumber(XChord, 1)

        ' The lower half of the plot area selects the surface passed to ChordLocation as True, the
        ' upper half as False.
        If Y > (Y1Mouse + Y2Mouse) / 2 Then
            ChordLocPointOnSurf = True
        Else
            ChordLocPointOnSurf = False
        End If

        Call DrawSelectedLine(X, Y)

        Dim iMin As Integer
        Dim Text As String = "Chord Location: " & ChordLong & "%" & vbCrLf
        Dim NumLines As Integer = 1
        NameLine(Text)
        NumLines = NumLines + 1
        'looking for minimum chord location value
        iMin = 2
        ' Walks the profile while x keeps decreasing and stops at the first point that is not
        ' smaller than its predecessor; stepping back one gives the smallest-x index. For x values
        ' 1.0, 0.5, 0.0, 0.5 at indices 1 to 4 the loop stops at 4 and iMin becomes 3.
        Do While Air_Foil_Profile_X(iMin - 1, Airfoil) > Air_Foil_Profile_X(iMin, Airfoil)
            iMin = iMin + 1
        Loop
        iMin = iMin - 1
        Call ChordLocation(XChord, iMin, ChordLocPointOnSurf, i1, i2)
        ' Step 2 lists every other angle. With Num_Alpha = 10 that is indices 0, 2 to 10, six
        ' lines.
        For i = 0 To Num_Alpha Step 2
            Text1 = FormatNumber(Alpha(i, Airfoil) / Degree, 1)
            ' Pads the angle to five characters so the columns line up, for example "-2.0" gets
            ' one space, then adds a degree sign.
            Text = Text & Space(5 - Len(Text1)) & Text1 & Chr(176) & " "
            Text = Text & FormatNumber(VelocityVsAlpha(XChord, i, i1, i2), 4) & vbCrLf
            NumLines = NumLines + 1
        Next i
        frmResultsSpecific.lblResults.Text = Text
        ' Twelve and a quarter pixels per line plus four lines of margin. Two header lines and six
        ' angles give (8+4)*12.25 = 147.
        FormHeight = (NumLines + 4) * 12.25
        Exit Sub
Error_Renamed:
    End Sub

End Class
