<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOshkosh
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The designer components are released only on explicit disposal; the finalizer path
        ' leaves them alone.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents UpdateCalcs As System.Windows.Forms.Button
    ''' <summary>
    ''' Scrolling reaches Maximum - LargeChange + 1, which is 900, or 8 degrees.
    ''' </summary>
    Public WithEvents Angle_Bar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' The scroll range is 0 to 500, giving Yt from 0 to 0.05.
    ''' </summary>
    Public WithEvents Yt_Bar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' The scroll range is 0 to 2000, giving Yc from 0 to 0.2.
    ''' </summary>
    Public WithEvents Yc_Bar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' The scroll range is 0 to 1600, giving D from -0.8 to 0.8.
    ''' </summary>
    Public WithEvents D_Bar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' LargeChange 20 gives a scroll range of 0 to 2000, so Xt runs from 1.0 to 1.1.
    ''' </summary>
    Public WithEvents Xt_Bar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' The scroll range is 0 to 2000, giving Xc from 0 to -0.2.
    ''' </summary>
    Public WithEvents Xc_Bar As System.Windows.Forms.HScrollBar
    Public WithEvents Angle_Value As System.Windows.Forms.Label
    Public WithEvents Yt_Value As System.Windows.Forms.Label
    Public WithEvents Yc_Value As System.Windows.Forms.Label
    Public WithEvents D_Value As System.Windows.Forms.Label
    Public WithEvents Xt_Value As System.Windows.Forms.Label
    Public WithEvents Xc_Value As System.Windows.Forms.Label
    Public WithEvents Name_Label As System.Windows.Forms.Label
    Public WithEvents Design_Cm As System.Windows.Forms.Label
    Public WithEvents Design_Cl As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOshkosh))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.UpdateCalcs = New System.Windows.Forms.Button()
        Me.Angle_Bar = New System.Windows.Forms.HScrollBar()
        Me.Yt_Bar = New System.Windows.Forms.HScrollBar()
        Me.Yc_Bar = New System.Windows.Forms.HScrollBar()
        Me.D_Bar = New System.Windows.Forms.HScrollBar()
        Me.Xt_Bar = New System.Windows.Forms.HScrollBar()
        Me.Xc_Bar = New System.Windows.Forms.HScrollBar()
        Me.Angle_Value = New System.Windows.Forms.Label()
        Me.Yt_Value = New System.Windows.Forms.Label()
        Me.Yc_Value = New System.Windows.Forms.Label()
        Me.D_Value = New System.Windows.Forms.Label()
        Me.Xt_Value = New System.Windows.Forms.Label()
        Me.Xc_Value = New System.Windows.Forms.Label()
        Me.Name_Label = New System.Windows.Forms.Label()
        Me.Design_Cm = New System.Windows.Forms.Label()
        Me.Design_Cl = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(578, 24)
        Me.MainMenu1.TabIndex = 25
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel.Location = New System.Drawing.Point(448, 192)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel.Size = New System.Drawing.Size(57, 25)
        Me.Cancel.TabIndex = 24
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'UpdateCalcs
        '
        Me.UpdateCalcs.BackColor = System.Drawing.SystemColors.Control
        Me.UpdateCalcs.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdateCalcs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpdateCalcs.Location = New System.Drawing.Point(512, 192)
        Me.UpdateCalcs.Name = "UpdateCalcs"
        Me.UpdateCalcs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
        Me.UpdateCalcs.TabIndex = 23
        Me.UpdateCalcs.Text = "OK"
        Me.UpdateCalcs.UseVisualStyleBackColor = False
        '
        'Angle_Bar
        '
        Me.Angle_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Angle_Bar.LargeChange = 50
        Me.Angle_Bar.Location = New System.Drawing.Point(8, 168)
        Me.Angle_Bar.Maximum = 949
        Me.Angle_Bar.Name = "Angle_Bar"
        Me.Angle_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Angle_Bar.Size = New System.Drawing.Size(369, 17)
        Me.Angle_Bar.SmallChange = 10
        Me.Angle_Bar.TabIndex = 10
        Me.Angle_Bar.TabStop = True
        Me.Angle_Bar.Value = 90
        '
        'Yt_Bar
        '
        Me.Yt_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Yt_Bar.Location = New System.Drawing.Point(8, 144)
        Me.Yt_Bar.Maximum = 509
        Me.Yt_Bar.Name = "Yt_Bar"
        Me.Yt_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Yt_Bar.Size = New System.Drawing.Size(369, 17)
        Me.Yt_Bar.TabIndex = 8
        Me.Yt_Bar.TabStop = True
        '
        'Yc_Bar
        '
        Me.Yc_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Yc_Bar.Location = New System.Drawing.Point(8, 120)
        Me.Yc_Bar.Maximum = 2009
        Me.Yc_Bar.Name = "Yc_Bar"
        Me.Yc_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Yc_Bar.Size = New System.Drawing.Size(369, 17)
        Me.Yc_Bar.TabIndex = 6
        Me.Yc_Bar.TabStop = True
        '
        'D_Bar
        '
        Me.D_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Bar.Location = New System.Drawing.Point(8, 96)
        Me.D_Bar.Maximum = 1609
        Me.D_Bar.Name = "D_Bar"
        Me.D_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Bar.Size = New System.Drawing.Size(369, 17)
        Me.D_Bar.TabIndex = 4
        Me.D_Bar.TabStop = True
        Me.D_Bar.Value = 800
        '
        'Xt_Bar
        '
        Me.Xt_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Xt_Bar.LargeChange = 20
        Me.Xt_Bar.Location = New System.Drawing.Point(8, 72)
        Me.Xt_Bar.Maximum = 2019
        Me.Xt_Bar.Name = "Xt_Bar"
        Me.Xt_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Xt_Bar.Size = New System.Drawing.Size(369, 17)
        Me.Xt_Bar.SmallChange = 2
        Me.Xt_Bar.TabIndex = 2
        Me.Xt_Bar.TabStop = True
        Me.Xt_Bar.Value = 1000
        '
        'Xc_Bar
        '
        Me.Xc_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Xc_Bar.Location = New System.Drawing.Point(8, 48)
        Me.Xc_Bar.Maximum = 2009
        Me.Xc_Bar.Name = "Xc_Bar"
        Me.Xc_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Xc_Bar.Size = New System.Drawing.Size(369, 17)
        Me.Xc_Bar.TabIndex = 0
        Me.Xc_Bar.TabStop = True
        Me.Xc_Bar.Value = 1000
        '
        'Angle_Value
        '
        Me.Angle_Value.BackColor = System.Drawing.SystemColors.Control
        Me.Angle_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Angle_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Angle_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Angle_Value.Location = New System.Drawing.Point(528, 168)
        Me.Angle_Value.Name = "Angle_Value"
        Me.Angle_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Angle_Value.Size = New System.Drawing.Size(41, 17)
        Me.Angle_Value.TabIndex = 22
        Me.Angle_Value.Text = "0.00"
        '
        'Yt_Value
        '
        Me.Yt_Value.BackColor = System.Drawing.SystemColors.Control
        Me.Yt_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Yt_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Yt_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yt_Value.Location = New System.Drawing.Point(528, 144)
        Me.Yt_Value.Name = "Yt_Value"
        Me.Yt_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Yt_Value.Size = New System.Drawing.Size(49, 17)
        Me.Yt_Value.TabIndex = 21
        Me.Yt_Value.Text = "0.000"
        '
        'Yc_Value
        '
        Me.Yc_Value.BackColor = System.Drawing.SystemColors.Control
        Me.Yc_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Yc_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Yc_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yc_Value.Location = New System.Drawing.Point(528, 120)
        Me.Yc_Value.Name = "Yc_Value"
        Me.Yc_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Yc_Value.Size = New System.Drawing.Size(49, 17)
        Me.Yc_Value.TabIndex = 20
        Me.Yc_Value.Text = "0.000"
        '
        'D_Value
        '
        Me.D_Value.BackColor = System.Drawing.SystemColors.Control
        Me.D_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.D_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.D_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.D_Value.Location = New System.Drawing.Point(528, 96)
        Me.D_Value.Name = "D_Value"
        Me.D_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.D_Value.Size = New System.Drawing.Size(49, 17)
        Me.D_Value.TabIndex = 19
        Me.D_Value.Text = "0.000"
        '
        'Xt_Value
        '
        Me.Xt_Value.BackColor = System.Drawing.SystemColors.Control
        Me.Xt_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Xt_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Xt_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Xt_Value.Location = New System.Drawing.Point(528, 72)
        Me.Xt_Value.Name = "Xt_Value"
        Me.Xt_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Xt_Value.Size = New System.Drawing.Size(49, 17)
        Me.Xt_Value.TabIndex = 18
        Me.Xt_Value.Text = "0.000"
        '
        'Xc_Value
        '
        Me.Xc_Value.BackColor = System.Drawing.SystemColors.Control
        Me.Xc_Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Xc_Value.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Xc_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Xc_Value.Location = New System.Drawing.Point(528, 48)
        Me.Xc_Value.Name = "Xc_Value"
        Me.Xc_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Xc_Value.Size = New System.Drawing.Size(49, 17)
        Me.Xc_Value.TabIndex = 17
        Me.Xc_Value.Text = "0.000"
        '
        'Name_Label
        '
        Me.Name_Label.BackColor = System.Drawing.SystemColors.Control
        Me.Name_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name_Label.Location = New System.Drawing.Point(8, 24)
        Me.Name_Label.Name = "Name_Label"
        Me.Name_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Name_Label.Size = New System.Drawing.Size(369, 17)
        Me.Name_Label.TabIndex = 16
        Me.Name_Label.Text = "name"
        Me.Name_Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Design_Cm
        '
        Me.Design_Cm.BackColor = System.Drawing.SystemColors.Control
        Me.Design_Cm.Cursor = System.Windows.Forms.Cursors.Default
        Me.Design_Cm.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Design_Cm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Design_Cm.Location = New System.Drawing.Point(197, 200)
        Me.Design_Cm.Name = "Design_Cm"
        Me.Design_Cm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Design_Cm.Size = New System.Drawing.Size(171, 17)
        Me.Design_Cm.TabIndex = 15
        Me.Design_Cm.Text = "Design Pitch Moment: 0.000"
        Me.Design_Cm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Design_Cl
        '
        Me.Design_Cl.BackColor = System.Drawing.SystemColors.Control
        Me.Design_Cl.Cursor = System.Windows.Forms.Cursors.Default
        Me.Design_Cl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Design_Cl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Design_Cl.Location = New System.Drawing.Point(12, 200)
        Me.Design_Cl.Name = "Design_Cl"
        Me.Design_Cl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Design_Cl.Size = New System.Drawing.Size(179, 17)
        Me.Design_Cl.TabIndex = 14
        Me.Design_Cl.Text = "Design Lift Coefficient: 0.000"
        Me.Design_Cl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(386, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(143, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Angle of Attack:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(383, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(143, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Yt - Trailing Edge Reflex"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(383, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(137, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Yc - Camber"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(383, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(149, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "D - Trailing Edge Thickness"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(383, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(146, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Xt - Middle Thickness"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(383, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(146, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Xc - Forward Thickness"
        '
        'frmOshkosh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 224)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.UpdateCalcs)
        Me.Controls.Add(Me.Angle_Bar)
        Me.Controls.Add(Me.Yt_Bar)
        Me.Controls.Add(Me.Yc_Bar)
        Me.Controls.Add(Me.D_Bar)
        Me.Controls.Add(Me.Xt_Bar)
        Me.Controls.Add(Me.Xc_Bar)
        Me.Controls.Add(Me.Angle_Value)
        Me.Controls.Add(Me.Yt_Value)
        Me.Controls.Add(Me.Yc_Value)
        Me.Controls.Add(Me.D_Value)
        Me.Controls.Add(Me.Xt_Value)
        Me.Controls.Add(Me.Xc_Value)
        Me.Controls.Add(Me.Name_Label)
        Me.Controls.Add(Me.Design_Cm)
        Me.Controls.Add(Me.Design_Cl)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOshkosh"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Oshkosh Airfoil Generator"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
