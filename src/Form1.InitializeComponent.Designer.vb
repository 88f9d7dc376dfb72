Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuTopLevelFIle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportMidLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenDXF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenXYZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCreateMidLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNACAGenerate4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNACAGenerate6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOshkoshGenerate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveMidLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoilSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoilSaveTopFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoilSaveBottomFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoilSaveMixed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAirfoilSaveDXF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResultsSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveCoefficients = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveSurface = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorFile6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopLevelEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCoordinateData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFlap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMeanLineModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorEdit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCoordinateSpacing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSmooth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopLevelView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorView1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphVelocity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPressureDisplays = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphPressure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphPressure2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphGamma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorView2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraphVsAlpha = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLiftVsDrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphVelocityVsAirfoil = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorView3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewStuff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewvsChord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopLevelTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMultiple = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoil_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoil_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAirfoil_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorTools1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteAirfoil = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowAirfoilPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphicOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorTools2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAlpha = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopLevelOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInviscid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViscous = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorOptions1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReynoldsNumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConstantLift = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeperatorOptions2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKarmanTsien = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSurfaceCondtions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopLevelHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTechSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparatorHelp = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me.Scale_Adjust_Bar = New System.Windows.Forms.HScrollBar()
        Me.Alpha_Adjust_Bar = New System.Windows.Forms.VScrollBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._OptionButton_5 = New System.Windows.Forms.Button()
        Me._OptionButton_4 = New System.Windows.Forms.Button()
        Me._OptionButton_3 = New System.Windows.Forms.Button()
        Me._OptionButton_2 = New System.Windows.Forms.Button()
        Me._OptionButton_1 = New System.Windows.Forms.Button()
        Me._OptionButton_0 = New System.Windows.Forms.Button()
        Me.Big_Picture = New System.Windows.Forms.PictureBox()
        Me.OptionButton1 = New System.Windows.Forms.Button()
        Me.OptionButton2 = New System.Windows.Forms.Button()
        Me.OptionButton3 = New System.Windows.Forms.Button()
        Me.OptionButton0 = New System.Windows.Forms.Button()
        Me.OptionButton4 = New System.Windows.Forms.Button()
        Me.OptionButton5 = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.frameAirfoil = New System.Windows.Forms.GroupBox()
        Me.btnAirfoil3 = New System.Windows.Forms.Button()
        Me.btnAirfoil2 = New System.Windows.Forms.Button()
        Me.btnAirfoil1 = New System.Windows.Forms.Button()
        Me.MainMenu1.SuspendLayout()
        CType(Me.Big_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameAirfoil.SuspendLayout()
        Me.SuspendLayout()
        'MainMenu1
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTopLevelFIle, Me.mnuTopLevelEdit, Me.mnuTopLevelView, Me.mnuTopLevelTools, Me.mnuTopLevelOptions, Me.mnuTopLevelHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(793, 24)
        Me.MainMenu1.TabIndex = 6
        'mnuTopLevelFIle
        Me.mnuTopLevelFIle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuImportMidLevel, Me.mnuResetAll, Me.mnuSeperatorFile1, Me.mnuCreateMidLevel, Me.mnuSeperatorFile2, Me.mnuCreate, Me.mnuSeperatorFile3, Me.mnuSaveMidLevel, Me.mnuSeperatorFile5, Me.mnuPrint, Me.mnuSeperatorFile6, Me.mnuFileEnd})
        Me.mnuTopLevelFIle.Name = "mnuTopLevelFIle"
        Me.mnuTopLevelFIle.Size = New System.Drawing.Size(37, 20)
        Me.mnuTopLevelFIle.Text = "File"
        'mnuFileOpen
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileOpen.Text = "&Open ..."
        'mnuImportMidLevel
        Me.mnuImportMidLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpenDXF, Me.mnuFileOpenXYZ})
        Me.mnuImportMidLevel.Name = "mnuImportMidLevel"
        Me.mnuImportMidLevel.Size = New System.Drawing.Size(162, 22)
        Me.mnuImportMidLevel.Text = "Import"
        'mnuFileOpenDXF
        Me.mnuFileOpenDXF.Name = "mnuFileOpenDXF"
        Me.mnuFileOpenDXF.Size = New System.Drawing.Size(226, 22)
        Me.mnuFileOpenDXF.Text = "Drawing Interchange (.dxf) ..."
        'mnuFileOpenXYZ
        Me.mnuFileOpenXYZ.Name = "mnuFileOpenXYZ"
        Me.mnuFileOpenXYZ.Size = New System.Drawing.Size(226, 22)
        Me.mnuFileOpenXYZ.Text = "X, Y, Z  Data ..."
        'mnuResetAll
        Me.mnuResetAll.Name = "mnuResetAll"
        Me.mnuResetAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuResetAll.Size = New System.Drawing.Size(162, 22)
        Me.mnuResetAll.Text = "Close"
        'mnuSeperatorFile1
        Me.mnuSeperatorFile1.Name = "mnuSeperatorFile1"
        Me.mnuSeperatorFile1.Size = New System.Drawing.Size(159, 6)
        'mnuCreateMidLevel
        Me.mnuCreateMidLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNACAGenerate4, Me.mnuNACAGenerate6, Me.mnuOshkoshGenerate})
        Me.mnuCreateMidLevel.Name = "mnuCreateMidLevel"
        Me.mnuCreateMidLevel.Size = New System.Drawing.Size(162, 22)
        Me.mnuCreateMidLevel.Text = "Create"
        'mnuNACAGenerate4
        Me.mnuNACAGenerate4.Name = "mnuNACAGenerate4"
        Me.mnuNACAGenerate4.Size = New System.Drawing.Size(193, 22)
        Me.mnuNACAGenerate4.Text = "NACA 4 and 5 digit ..."
        'mnuNACAGenerate6
        Me.mnuNACAGenerate6.Name = "mnuNACAGenerate6"
        Me.mnuNACAGenerate6.Size = New System.Drawing.Size(193, 22)
        Me.mnuNACAGenerate6.Text = "NACA 6 and 7 Series ..."
        'mnuOshkoshGenerate
        Me.mnuOshkoshGenerate.Name = "mnuOshkoshGenerate"
        Me.mnuOshkoshGenerate.Size = New System.Drawing.Size(193, 22)
        Me.mnuOshkoshGenerate.Text = "Oshkosh ..."
        'mnuSeperatorFile2
        Me.mnuSeperatorFile2.Name = "mnuSeperatorFile2"
        Me.mnuSeperatorFile2.Size = New System.Drawing.Size(159, 6)
        'mnuCreate
        Me.mnuCreate.Name = "mnuCreate"
        Me.mnuCreate.Size = New System.Drawing.Size(162, 22)
        Me.mnuCreate.Text = "Inverse Design ..."
        'mnuSeperatorFile3
        Me.mnuSeperatorFile3.Name = "mnuSeperatorFile3"
        Me.mnuSeperatorFile3.Size = New System.Drawing.Size(159, 6)
        'mnuSaveMidLevel
        Me.mnuSaveMidLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAirfoilSave, Me.mnuResultsSave, Me.mnuSaveImage})
        Me.mnuSaveMidLevel.Name = "mnuSaveMidLevel"
        Me.mnuSaveMidLevel.Size = New System.Drawing.Size(162, 22)
        Me.mnuSaveMidLevel.Text = "Save"
        'mnuAirfoilSave
        Me.mnuAirfoilSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAirfoilSaveTopFirst, Me.mnuAirfoilSaveBottomFirst, Me.mnuAirfoilSaveMixed, Me.mnuSeperatorFile4, Me.mnuAirfoilSaveDXF})
        Me.mnuAirfoilSave.Name = "mnuAirfoilSave"
        Me.mnuAirfoilSave.Size = New System.Drawing.Size(173, 22)
        Me.mnuAirfoilSave.Text = "Airfoil Coordinates"
        'mnuAirfoilSaveTopFirst
        Me.mnuAirfoilSaveTopFirst.Name = "mnuAirfoilSaveTopFirst"
        Me.mnuAirfoilSaveTopFirst.Size = New System.Drawing.Size(226, 22)
        Me.mnuAirfoilSaveTopFirst.Text = "Top Surface First"
        'mnuAirfoilSaveBottomFirst
        Me.mnuAirfoilSaveBottomFirst.Name = "mnuAirfoilSaveBottomFirst"
        Me.mnuAirfoilSaveBottomFirst.Size = New System.Drawing.Size(226, 22)
        Me.mnuAirfoilSaveBottomFirst.Text = "Bottom Surface First"
        'mnuAirfoilSaveMixed
        Me.mnuAirfoilSaveMixed.Name = "mnuAirfoilSaveMixed"
        Me.mnuAirfoilSaveMixed.Size = New System.Drawing.Size(226, 22)
        Me.mnuAirfoilSaveMixed.Text = "Mixed Format"
        'mnuSeperatorFile4
        Me.mnuSeperatorFile4.Name = "mnuSeperatorFile4"
        Me.mnuSeperatorFile4.Size = New System.Drawing.Size(223, 6)
        'mnuAirfoilSaveDXF
        Me.mnuAirfoilSaveDXF.Name = "mnuAirfoilSaveDXF"
        Me.mnuAirfoilSaveDXF.Size = New System.Drawing.Size(226, 22)
        Me.mnuAirfoilSaveDXF.Text = "Drawing Interchange (.dxf) ..."
        'mnuResultsSave
        Me.mnuResultsSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSaveCoefficients, Me.mnuFileSaveSurface})
        Me.mnuResultsSave.Name = "mnuResultsSave"
        Me.mnuResultsSave.Size = New System.Drawing.Size(173, 22)
        Me.mnuResultsSave.Text = "Results"
        'mnuFileSaveCoefficients
        Me.mnuFileSaveCoefficients.Name = "mnuFileSaveCoefficients"
        Me.mnuFileSaveCoefficients.Size = New System.Drawing.Size(150, 22)
        Me.mnuFileSaveCoefficients.Text = "Coefficients"
        'mnuFileSaveSurface
        Me.mnuFileSaveSurface.Name = "mnuFileSaveSurface"
        Me.mnuFileSaveSurface.Size = New System.Drawing.Size(150, 22)
        Me.mnuFileSaveSurface.Text = "Surface Values"
        'mnuSaveImage
        Me.mnuSaveImage.Name = "mnuSaveImage"
        Me.mnuSaveImage.Size = New System.Drawing.Size(173, 22)
        Me.mnuSaveImage.Text = "Image"
        'mnuSeperatorFile5
        Me.mnuSeperatorFile5.Name = "mnuSeperatorFile5"
        Me.mnuSeperatorFile5.Size = New System.Drawing.Size(159, 6)
        'mnuPrint
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(162, 22)
        Me.mnuPrint.Text = "&Print"
        'mnuSeperatorFile6
        Me.mnuSeperatorFile6.Name = "mnuSeperatorFile6"
        Me.mnuSeperatorFile6.Size = New System.Drawing.Size(159, 6)
        'mnuFileEnd
        Me.mnuFileEnd.Name = "mnuFileEnd"
        Me.mnuFileEnd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuFileEnd.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileEnd.Text = "E&xit"
        'mnuTopLevelEdit
        Me.mnuTopLevelEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCoordinateData, Me.ToolStripSeparator1, Me.mnuFlap, Me.mnuMeanLineModify, Me.mnuSeperatorEdit2, Me.mnuCoordinateSpacing, Me.mnuSmooth})
        Me.mnuTopLevelEdit.Name = "mnuTopLevelEdit"
        Me.mnuTopLevelEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuTopLevelEdit.Text = "Edit"
        'mnuEditCoordinateData
        Me.mnuEditCoordinateData.Name = "mnuEditCoordinateData"
        Me.mnuEditCoordinateData.Size = New System.Drawing.Size(222, 22)
        Me.mnuEditCoordinateData.Text = "Edit Coordinate data"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(219, 6)
        'mnuFlap
        Me.mnuFlap.Name = "mnuFlap"
        Me.mnuFlap.Size = New System.Drawing.Size(222, 22)
        Me.mnuFlap.Text = "Control Surface Modeling ..."
        'mnuMeanLineModify
        Me.mnuMeanLineModify.Name = "mnuMeanLineModify"
        Me.mnuMeanLineModify.Size = New System.Drawing.Size(222, 22)
        Me.mnuMeanLineModify.Text = "Mean Line Modification ..."
        'mnuSeperatorEdit2
        Me.mnuSeperatorEdit2.Name = "mnuSeperatorEdit2"
        Me.mnuSeperatorEdit2.Size = New System.Drawing.Size(219, 6)
        'mnuCoordinateSpacing
        Me.mnuCoordinateSpacing.Name = "mnuCoordinateSpacing"
        Me.mnuCoordinateSpacing.Size = New System.Drawing.Size(222, 22)
        Me.mnuCoordinateSpacing.Text = "Coordinate Spacing ..."
        'mnuSmooth
        Me.mnuSmooth.Name = "mnuSmooth"
        Me.mnuSmooth.Size = New System.Drawing.Size(222, 22)
        Me.mnuSmooth.Text = "Surface Smoothing ..."
        'mnuTopLevelView
        Me.mnuTopLevelView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayHelp, Me.mnuSeperatorView1, Me.mnuGraphVelocity, Me.mnuPressureDisplays, Me.mnuGraphBoundary, Me.mnuGraphGamma, Me.mnuSeperatorView2, Me.mnuGraphVsAlpha, Me.mnuLiftVsDrag, Me.mnuGraphVelocityVsAirfoil, Me.mnuSeperatorView3, Me.mnuViewStuff})
        Me.mnuTopLevelView.Name = "mnuTopLevelView"
        Me.mnuTopLevelView.Size = New System.Drawing.Size(44, 20)
        Me.mnuTopLevelView.Text = "View"
        'mnuDisplayHelp
        Me.mnuDisplayHelp.Name = "mnuDisplayHelp"
        Me.mnuDisplayHelp.Size = New System.Drawing.Size(220, 22)
        Me.mnuDisplayHelp.Text = "Current View Help"
        'mnuSeperatorView1
        Me.mnuSeperatorView1.Name = "mnuSeperatorView1"
        Me.mnuSeperatorView1.Size = New System.Drawing.Size(217, 6)
        'mnuGraphVelocity
        Me.mnuGraphVelocity.Checked = True
        Me.mnuGraphVelocity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuGraphVelocity.Name = "mnuGraphVelocity"
        Me.mnuGraphVelocity.Size = New System.Drawing.Size(220, 22)
        Me.mnuGraphVelocity.Text = "Surface Velocity"
        'mnuPressureDisplays
        Me.mnuPressureDisplays.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGraphPressure, Me.mnuGraphPressure2})
        Me.mnuPressureDisplays.Name = "mnuPressureDisplays"
        Me.mnuPressureDisplays.Size = New System.Drawing.Size(220, 22)
        Me.mnuPressureDisplays.Text = "Pressure Coefficient"
        'mnuGraphPressure
        Me.mnuGraphPressure.Name = "mnuGraphPressure"
        Me.mnuGraphPressure.Size = New System.Drawing.Size(235, 22)
        Me.mnuGraphPressure.Text = "Pressure Coefficient vs Surface"
        'mnuGraphPressure2
        Me.mnuGraphPressure2.Name = "mnuGraphPressure2"
        Me.mnuGraphPressure2.Size = New System.Drawing.Size(235, 22)
        Me.mnuGraphPressure2.Text = "Pressure Coefficient vs Chord"
        'mnuGraphBoundary
        Me.mnuGraphBoundary.Name = "mnuGraphBoundary"
        Me.mnuGraphBoundary.Size = New System.Drawing.Size(220, 22)
        Me.mnuGraphBoundary.Text = "Boundary Layer Thickness"
        'mnuGraphGamma
        Me.mnuGraphGamma.Name = "mnuGraphGamma"
        Me.mnuGraphGamma.Size = New System.Drawing.Size(220, 22)
        Me.mnuGraphGamma.Text = "Gamma"
        'mnuSeperatorView2
        Me.mnuSeperatorView2.Name = "mnuSeperatorView2"
        Me.mnuSeperatorView2.Size = New System.Drawing.Size(217, 6)
        'mnuGraphVsAlpha
        Me.mnuGraphVsAlpha.Name = "mnuGraphVsAlpha"
        Me.mnuGraphVsAlpha.Size = New System.Drawing.Size(220, 22)
        Me.mnuGraphVsAlpha.Text = "Alpha Plot ..."
        'mnuLiftVsDrag
        Me.mnuLiftVsDrag.Name = "mnuLiftVsDrag"
        Me.mnuLiftVsDrag.Size = New System.Drawing.Size(220, 22)
        Me.mnuLiftVsDrag.Text = "Drag Polar ..."
        'mnuGraphVelocityVsAirfoil
        Me.mnuGraphVelocityVsAirfoil.Name = "mnuGraphVelocityVsAirfoil"
        Me.mnuGraphVelocityVsAirfoil.Size = New System.Drawing.Size(220, 22)
        Me.mnuGraphVelocityVsAirfoil.Text = "Surface Velocity vs Chord ..."
        'mnuSeperatorView3
        Me.mnuSeperatorView3.Name = "mnuSeperatorView3"
        Me.mnuSeperatorView3.Size = New System.Drawing.Size(217, 6)
        'mnuViewStuff
        Me.mnuViewStuff.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewResults, Me.mnuViewvsChord})
        Me.mnuViewStuff.Name = "mnuViewStuff"
        Me.mnuViewStuff.Size = New System.Drawing.Size(220, 22)
        Me.mnuViewStuff.Text = "Tabulated Results"
        'mnuViewResults
        Me.mnuViewResults.Name = "mnuViewResults"
        Me.mnuViewResults.Size = New System.Drawing.Size(162, 22)
        Me.mnuViewResults.Text = "Coefficients ..."
        'mnuViewvsChord
        Me.mnuViewvsChord.Name = "mnuViewvsChord"
        Me.mnuViewvsChord.Size = New System.Drawing.Size(162, 22)
        Me.mnuViewvsChord.Text = "Surface Values ..."
        'mnuTopLevelTools
        Me.mnuTopLevelTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMultiple, Me.mnuShowAirfoilPoints, Me.mnuGraphicOptions, Me.mnuRename, Me.mnuSeperatorTools2, Me.mnuAlpha})
        Me.mnuTopLevelTools.Name = "mnuTopLevelTools"
        Me.mnuTopLevelTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTopLevelTools.Text = "Tools"
        'mnuMultiple
        Me.mnuMultiple.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAirfoil_1, Me.mnuAirfoil_2, Me.mnuAirfoil_3, Me.mnuSeperatorTools1, Me.mnuDeleteAirfoil})
        Me.mnuMultiple.Name = "mnuMultiple"
        Me.mnuMultiple.Size = New System.Drawing.Size(205, 22)
        Me.mnuMultiple.Text = "Multiple Airfoils"
        'mnuAirfoil_1
        Me.mnuAirfoil_1.Name = "mnuAirfoil_1"
        Me.mnuAirfoil_1.Size = New System.Drawing.Size(189, 22)
        Me.mnuAirfoil_1.Text = "Airfoil 1"
        'mnuAirfoil_2
        Me.mnuAirfoil_2.Name = "mnuAirfoil_2"
        Me.mnuAirfoil_2.Size = New System.Drawing.Size(189, 22)
        Me.mnuAirfoil_2.Text = "Airfoil 2"
        'mnuAirfoil_3
        Me.mnuAirfoil_3.Name = "mnuAirfoil_3"
        Me.mnuAirfoil_3.Size = New System.Drawing.Size(189, 22)
        Me.mnuAirfoil_3.Text = "Airfoil 3"
        'mnuSeperatorTools1
        Me.mnuSeperatorTools1.Name = "mnuSeperatorTools1"
        Me.mnuSeperatorTools1.Size = New System.Drawing.Size(186, 6)
        'mnuDeleteAirfoil
        Me.mnuDeleteAirfoil.Name = "mnuDeleteAirfoil"
        Me.mnuDeleteAirfoil.Size = New System.Drawing.Size(189, 22)
        Me.mnuDeleteAirfoil.Text = "Delete Selected Airfoil"
        'mnuShowAirfoilPoints
        Me.mnuShowAirfoilPoints.Name = "mnuShowAirfoilPoints"
        Me.mnuShowAirfoilPoints.Size = New System.Drawing.Size(205, 22)
        Me.mnuShowAirfoilPoints.Text = "Show Airfoil Coordinates"
        'mnuGraphicOptions
        Me.mnuGraphicOptions.Name = "mnuGraphicOptions"
        Me.mnuGraphicOptions.Size = New System.Drawing.Size(205, 22)
        Me.mnuGraphicOptions.Text = "Graphic Options ..."
        'mnuRename
        Me.mnuRename.Name = "mnuRename"
        Me.mnuRename.Size = New System.Drawing.Size(205, 22)
        Me.mnuRename.Text = "Rename Airfoil ..."
        'mnuSeperatorTools2
        Me.mnuSeperatorTools2.Name = "mnuSeperatorTools2"
        Me.mnuSeperatorTools2.Size = New System.Drawing.Size(202, 6)
        'mnuAlpha
        Me.mnuAlpha.Name = "mnuAlpha"
        Me.mnuAlpha.Size = New System.Drawing.Size(205, 22)
        Me.mnuAlpha.Text = "Angle of Attack Range ..."
        'mnuTopLevelOptions
        Me.mnuTopLevelOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInviscid, Me.mnuViscous, Me.mnuSeperatorOptions1, Me.mnuReynoldsNumber, Me.mnuConstantLift, Me.mnuWing, Me.mnuSeperatorOptions2, Me.mnuKarmanTsien, Me.mnuSurfaceCondtions})
        Me.mnuTopLevelOptions.Name = "mnuTopLevelOptions"
        Me.mnuTopLevelOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuTopLevelOptions.Text = "Options"
        'mnuInviscid
        Me.mnuInviscid.Checked = True
        Me.mnuInviscid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuInviscid.Name = "mnuInviscid"
        Me.mnuInviscid.Size = New System.Drawing.Size(186, 22)
        Me.mnuInviscid.Text = "Inviscid"
        'mnuViscous
        Me.mnuViscous.Name = "mnuViscous"
        Me.mnuViscous.Size = New System.Drawing.Size(186, 22)
        Me.mnuViscous.Text = "Viscous"
        'mnuSeperatorOptions1
        Me.mnuSeperatorOptions1.Name = "mnuSeperatorOptions1"
        Me.mnuSeperatorOptions1.Size = New System.Drawing.Size(183, 6)
        'mnuReynoldsNumber
        Me.mnuReynoldsNumber.Checked = True
        Me.mnuReynoldsNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuReynoldsNumber.Name = "mnuReynoldsNumber"
        Me.mnuReynoldsNumber.Size = New System.Drawing.Size(186, 22)
        Me.mnuReynoldsNumber.Text = "Reynolds Number ..."
        'mnuConstantLift
        Me.mnuConstantLift.Name = "mnuConstantLift"
        Me.mnuConstantLift.Size = New System.Drawing.Size(186, 22)
        Me.mnuConstantLift.Text = "Constant Lift ..."
        'mnuWing
        Me.mnuWing.Name = "mnuWing"
        Me.mnuWing.Size = New System.Drawing.Size(186, 22)
        Me.mnuWing.Text = "Wing Simulation ..."
        'mnuSeperatorOptions2
        Me.mnuSeperatorOptions2.Name = "mnuSeperatorOptions2"
        Me.mnuSeperatorOptions2.Size = New System.Drawing.Size(183, 6)
        'mnuKarmanTsien
        Me.mnuKarmanTsien.Name = "mnuKarmanTsien"
        Me.mnuKarmanTsien.Size = New System.Drawing.Size(186, 22)
        Me.mnuKarmanTsien.Text = "Compressibility"
        'mnuSurfaceCondtions
        Me.mnuSurfaceCondtions.Name = "mnuSurfaceCondtions"
        Me.mnuSurfaceCondtions.Size = New System.Drawing.Size(186, 22)
        Me.mnuSurfaceCondtions.Text = "Surface Conditions ..."
        'mnuTopLevelHelp
        Me.mnuTopLevelHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuTechSupport, Me.mnuRegister, Me.mnuSeparatorHelp, Me.mnuAbout})
        Me.mnuTopLevelHelp.Name = "mnuTopLevelHelp"
        Me.mnuTopLevelHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuTopLevelHelp.Text = "Help"
        'mnuHelp
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelp.Size = New System.Drawing.Size(177, 22)
        Me.mnuHelp.Text = "AeroFoil Help ..."
        'mnuTechSupport
        Me.mnuTechSupport.Name = "mnuTechSupport"
        Me.mnuTechSupport.Size = New System.Drawing.Size(177, 22)
        Me.mnuTechSupport.Text = "Contact Us"
        'mnuRegister
        Me.mnuRegister.Name = "mnuRegister"
        Me.mnuRegister.Size = New System.Drawing.Size(177, 22)
        Me.mnuRegister.Text = "Register ..."
        'mnuSeparatorHelp
        Me.mnuSeparatorHelp.Name = "mnuSeparatorHelp"
        Me.mnuSeparatorHelp.Size = New System.Drawing.Size(174, 6)
        'mnuAbout
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(177, 22)
        Me.mnuAbout.Text = "About ..."
        'Scale_Adjust_Bar
        Me.Scale_Adjust_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Scale_Adjust_Bar.LargeChange = 25
        Me.Scale_Adjust_Bar.Location = New System.Drawing.Point(160, 40)
        Me.Scale_Adjust_Bar.Maximum = 2000
        Me.Scale_Adjust_Bar.Minimum = 1
        Me.Scale_Adjust_Bar.Name = "Scale_Adjust_Bar"
        Me.Scale_Adjust_Bar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Scale_Adjust_Bar.Size = New System.Drawing.Size(198, 17)
        Me.Scale_Adjust_Bar.TabIndex = 3
        Me.Scale_Adjust_Bar.TabStop = True
        Me.Scale_Adjust_Bar.Value = 1000
        'Alpha_Adjust_Bar
        Me.Alpha_Adjust_Bar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Alpha_Adjust_Bar.Cursor = System.Windows.Forms.Cursors.Default
        Me.Alpha_Adjust_Bar.LargeChange = 25
        Me.Alpha_Adjust_Bar.Location = New System.Drawing.Point(9, 72)
        Me.Alpha_Adjust_Bar.Maximum = 2800
        Me.Alpha_Adjust_Bar.Name = "Alpha_Adjust_Bar"
        Me.Alpha_Adjust_Bar.Size = New System.Drawing.Size(18, 427)
        Me.Alpha_Adjust_Bar.TabIndex = 1
        Me.Alpha_Adjust_Bar.TabStop = True
        Me.Alpha_Adjust_Bar.Value = 2000
        'Label2
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(57, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Display Scale"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label1
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(2, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(49, 34)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Angle of Attack"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '_OptionButton_5
        Me._OptionButton_5.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_5.Location = New System.Drawing.Point(317, 72)
        Me._OptionButton_5.Name = "_OptionButton_5"
        Me._OptionButton_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_5.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_5.TabIndex = 24
        Me._OptionButton_5.Text = "Option5"
        Me._OptionButton_5.UseVisualStyleBackColor = False
        Me._OptionButton_5.Visible = False
        '_OptionButton_4
        Me._OptionButton_4.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_4.Location = New System.Drawing.Point(261, 72)
        Me._OptionButton_4.Name = "_OptionButton_4"
        Me._OptionButton_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_4.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_4.TabIndex = 23
        Me._OptionButton_4.Text = "Option4"
        Me._OptionButton_4.UseVisualStyleBackColor = False
        Me._OptionButton_4.Visible = False
        '_OptionButton_3
        Me._OptionButton_3.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_3.Location = New System.Drawing.Point(205, 72)
        Me._OptionButton_3.Name = "_OptionButton_3"
        Me._OptionButton_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_3.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_3.TabIndex = 22
        Me._OptionButton_3.Text = "Option3"
        Me._OptionButton_3.UseVisualStyleBackColor = False
        Me._OptionButton_3.Visible = False
        '_OptionButton_2
        Me._OptionButton_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_2.Location = New System.Drawing.Point(149, 72)
        Me._OptionButton_2.Name = "_OptionButton_2"
        Me._OptionButton_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_2.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_2.TabIndex = 21
        Me._OptionButton_2.Text = "Option2"
        Me._OptionButton_2.UseVisualStyleBackColor = False
        Me._OptionButton_2.Visible = False
        '_OptionButton_1
        Me._OptionButton_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_1.Location = New System.Drawing.Point(93, 72)
        Me._OptionButton_1.Name = "_OptionButton_1"
        Me._OptionButton_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_1.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_1.TabIndex = 20
        Me._OptionButton_1.Text = "Option1"
        Me._OptionButton_1.UseVisualStyleBackColor = False
        Me._OptionButton_1.Visible = False
        '_OptionButton_0
        Me._OptionButton_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptionButton_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionButton_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionButton_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptionButton_0.Location = New System.Drawing.Point(37, 72)
        Me._OptionButton_0.Name = "_OptionButton_0"
        Me._OptionButton_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionButton_0.Size = New System.Drawing.Size(57, 25)
        Me._OptionButton_0.TabIndex = 19
        Me._OptionButton_0.Text = "Option0"
        Me._OptionButton_0.UseVisualStyleBackColor = False
        Me._OptionButton_0.Visible = False
        'Big_Picture
        Me.Big_Picture.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Big_Picture.BackColor = System.Drawing.SystemColors.Window
        Me.Big_Picture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Big_Picture.Location = New System.Drawing.Point(37, 72)
        Me.Big_Picture.Name = "Big_Picture"
        Me.Big_Picture.Size = New System.Drawing.Size(744, 427)
        Me.Big_Picture.TabIndex = 25
        Me.Big_Picture.TabStop = False
        Me.Big_Picture.WaitOnLoad = True
        'OptionButton1
        Me.OptionButton1.ForeColor = System.Drawing.Color.Black
        Me.OptionButton1.Location = New System.Drawing.Point(106, 74)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton1.TabIndex = 26
        Me.OptionButton1.Text = "Button"
        Me.OptionButton1.UseVisualStyleBackColor = True
        Me.OptionButton1.Visible = False
        'OptionButton2
        Me.OptionButton2.ForeColor = System.Drawing.Color.Black
        Me.OptionButton2.Location = New System.Drawing.Point(172, 74)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton2.TabIndex = 27
        Me.OptionButton2.Text = "Button"
        Me.OptionButton2.UseVisualStyleBackColor = True
        Me.OptionButton2.Visible = False
        'OptionButton3
        Me.OptionButton3.Location = New System.Drawing.Point(238, 74)
        Me.OptionButton3.Name = "OptionButton3"
        Me.OptionButton3.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton3.TabIndex = 28
        Me.OptionButton3.UseVisualStyleBackColor = True
        Me.OptionButton3.Visible = False
        'OptionButton0
        Me.OptionButton0.ForeColor = System.Drawing.Color.Black
        Me.OptionButton0.Location = New System.Drawing.Point(40, 74)
        Me.OptionButton0.Name = "OptionButton0"
        Me.OptionButton0.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton0.TabIndex = 29
        Me.OptionButton0.Text = "Button"
        Me.OptionButton0.UseVisualStyleBackColor = True
        Me.OptionButton0.Visible = False
        'OptionButton4
        Me.OptionButton4.ForeColor = System.Drawing.Color.Black
        Me.OptionButton4.Location = New System.Drawing.Point(304, 74)
        Me.OptionButton4.Name = "OptionButton4"
        Me.OptionButton4.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton4.TabIndex = 30
        Me.OptionButton4.Text = "Button"
        Me.OptionButton4.UseVisualStyleBackColor = True
        Me.OptionButton4.Visible = False
        'OptionButton5
        Me.OptionButton5.ForeColor = System.Drawing.Color.Black
        Me.OptionButton5.Location = New System.Drawing.Point(370, 74)
        Me.OptionButton5.Name = "OptionButton5"
        Me.OptionButton5.Size = New System.Drawing.Size(66, 20)
        Me.OptionButton5.TabIndex = 31
        Me.OptionButton5.Text = "Button"
        Me.OptionButton5.UseVisualStyleBackColor = True
        Me.OptionButton5.Visible = False
        'PrintPreviewDialog1
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        'PrintDialog1
        Me.PrintDialog1.UseEXDialog = True
        'frameAirfoil
        Me.frameAirfoil.Controls.Add(Me.btnAirfoil3)
        Me.frameAirfoil.Controls.Add(Me.btnAirfoil2)
        Me.frameAirfoil.Controls.Add(Me.btnAirfoil1)
        Me.frameAirfoil.ForeColor = System.Drawing.Color.Black
        Me.frameAirfoil.Location = New System.Drawing.Point(372, 24)
        Me.frameAirfoil.Name = "frameAirfoil"
        Me.frameAirfoil.Size = New System.Drawing.Size(120, 41)
        Me.frameAirfoil.TabIndex = 32
        Me.frameAirfoil.TabStop = False
        Me.frameAirfoil.Text = "Airfoil"
        'btnAirfoil3
        Me.btnAirfoil3.Enabled = False
        Me.btnAirfoil3.ForeColor = System.Drawing.Color.Black
        Me.btnAirfoil3.Location = New System.Drawing.Point(81, 13)
        Me.btnAirfoil3.Name = "btnAirfoil3"
        Me.btnAirfoil3.Size = New System.Drawing.Size(28, 20)
        Me.btnAirfoil3.TabIndex = 32
        Me.btnAirfoil3.Text = "3"
        Me.btnAirfoil3.UseVisualStyleBackColor = True
        'btnAirfoil2
        Me.btnAirfoil2.Enabled = False
        Me.btnAirfoil2.ForeColor = System.Drawing.Color.Black
        Me.btnAirfoil2.Location = New System.Drawing.Point(46, 13)
        Me.btnAirfoil2.Name = "btnAirfoil2"
        Me.btnAirfoil2.Size = New System.Drawing.Size(28, 20)
        Me.btnAirfoil2.TabIndex = 31
        Me.btnAirfoil2.Text = "2"
        Me.btnAirfoil2.UseVisualStyleBackColor = True
        'btnAirfoil1
        Me.btnAirfoil1.ForeColor = System.Drawing.Color.Black
        Me.btnAirfoil1.Location = New System.Drawing.Point(10, 13)
        Me.btnAirfoil1.Name = "btnAirfoil1"
        Me.btnAirfoil1.Size = New System.Drawing.Size(28, 20)
        Me.btnAirfoil1.TabIndex = 30
        Me.btnAirfoil1.Text = "1"
        Me.btnAirfoil1.UseVisualStyleBackColor = True
        'Form1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(793, 511)
        Me.Controls.Add(Me.frameAirfoil)
        Me.Controls.Add(Me.OptionButton5)
        Me.Controls.Add(Me.OptionButton4)
        Me.Controls.Add(Me.OptionButton0)
        Me.Controls.Add(Me.OptionButton3)
        Me.Controls.Add(Me.OptionButton2)
        Me.Controls.Add(Me.OptionButton1)
        Me.Controls.Add(Me.Scale_Adjust_Bar)
        Me.Controls.Add(Me.Big_Picture)
        Me.Controls.Add(Me._OptionButton_5)
        Me.Controls.Add(Me._OptionButton_4)
        Me.Controls.Add(Me._OptionButton_3)
        Me.Controls.Add(Me._OptionButton_2)
        Me.Controls.Add(Me._OptionButton_1)
        Me.Controls.Add(Me._OptionButton_0)
        Me.Controls.Add(Me.Alpha_Adjust_Bar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.Window
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 49)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "AeroFoil - 3.2"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.Big_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameAirfoil.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
