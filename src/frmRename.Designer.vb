<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRename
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
	Public WithEvents UpdateCalcs As System.Windows.Forms.Button
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents New_Name As System.Windows.Forms.TextBox
	Public WithEvents Original_Name As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRename))
		Me.UpdateCalcs = New System.Windows.Forms.Button
		Me.Cancel = New System.Windows.Forms.Button
		Me.New_Name = New System.Windows.Forms.TextBox
		Me.Original_Name = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'UpdateCalcs
		'
		Me.UpdateCalcs.BackColor = System.Drawing.SystemColors.Control
		Me.UpdateCalcs.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateCalcs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.UpdateCalcs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.UpdateCalcs.Location = New System.Drawing.Point(232, 72)
		Me.UpdateCalcs.Name = "UpdateCalcs"
		Me.UpdateCalcs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.UpdateCalcs.Size = New System.Drawing.Size(57, 25)
		Me.UpdateCalcs.TabIndex = 5
		Me.UpdateCalcs.Text = "OK"
		Me.UpdateCalcs.UseVisualStyleBackColor = False
		'
		'Cancel
		'
		Me.Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cancel.Location = New System.Drawing.Point(168, 72)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cancel.Size = New System.Drawing.Size(57, 25)
		Me.Cancel.TabIndex = 4
		Me.Cancel.Text = "Cancel"
		Me.Cancel.UseVisualStyleBackColor = False
		'
		'New_Name
		'
		Me.New_Name.AcceptsReturn = True
		Me.New_Name.BackColor = System.Drawing.SystemColors.Window
		Me.New_Name.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.New_Name.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.New_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.New_Name.Location = New System.Drawing.Point(8, 48)
		Me.New_Name.MaxLength = 0
		Me.New_Name.Name = "New_Name"
		Me.New_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.New_Name.Size = New System.Drawing.Size(281, 20)
		Me.New_Name.TabIndex = 0
		'
		'Original_Name
		'
		Me.Original_Name.AcceptsReturn = True
		Me.Original_Name.BackColor = System.Drawing.SystemColors.Window
		Me.Original_Name.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Original_Name.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Original_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Original_Name.Location = New System.Drawing.Point(8, 8)
		Me.Original_Name.MaxLength = 0
		Me.Original_Name.Name = "Original_Name"
		Me.Original_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Original_Name.Size = New System.Drawing.Size(281, 20)
		Me.Original_Name.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 68)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(86, 17)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "New name"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 28)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(86, 17)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Original Name"
		'
		'frmRename
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(297, 103)
		Me.ControlBox = False
		Me.Controls.Add(Me.UpdateCalcs)
		Me.Controls.Add(Me.Cancel)
		Me.Controls.Add(Me.New_Name)
		Me.Controls.Add(Me.Original_Name)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmRename"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Rename"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
