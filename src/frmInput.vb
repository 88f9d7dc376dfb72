''' <summary>
''' Lets the user view, type, edit or import the coordinate list of the airfoil section picked by
''' Airfoil, and writes it back to the stored section only when UpdateCalcs is clicked. On load the
''' stored points are saved into the _Save fields and shown in the grid as X_Data/Y_Data, where grid
''' row r, counted from 0, shows X_Data(r + 1) and x runs from 0 to 1 along the chord. Imports fill
''' X_Data/Y_Data in one of two ways: .dat/.cor files fill them directly, while x, y, z text and DXF
''' drawings go first into X_Temp/Y_Temp/Z_Temp and then through VerifyAirfoilFormat.
''' Preliminary_Read has to run before DXF_File_Read because it sets VertexCount. Each redraw goes
''' through DrawTheAirfoil_DataGridView_Control, which also puts the picture on the clipboard, and
''' callers copy it from there into Form1.Big_Picture.Image; Cancel, or cancelling the file dialog,
''' puts the saved section back.
''' </summary>
Friend Class frmInput
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Staging table for the .dat/.cor import, with x in column 1 and y in column 2, indexed from 0
    ''' by point. It exists so the list can be copied back to X_Data/Y_Data either reversed or
    ''' unchanged with the same closing loop.
    ''' </summary>
    Dim TempGridData(3, 251) As Double
    ''' <summary>
    ''' Snapshot of the section's point count taken in frmInput_Load; Cancel_Click and the
    ''' dialog-cancel path of mnuFileOpen_Click copy it back together with Header_Save and the two
    ''' coordinate arrays.
    ''' </summary>
    Private Foil_Data_Count_Save As Integer
    Private Header_Save As String
    ''' <summary>
    ''' Chord-unit coordinates saved at load, 1-based like the stored arrays, so indexes 1 to 251
    ''' are usable.
    ''' </summary>
    Private Air_Foil_Data_X_Save(251) As Double
    Private Air_Foil_Data_Y_Save(251) As Double
    Private ButtonState As Microsoft.VisualBasic.MsgBoxStyle
    Private currentContext As BufferedGraphicsContext
    Private displayBuffer As BufferedGraphics
    ''' <summary>
    ''' The DXF group-code line and value line from the latest ReadCodeLine call, both trimmed and
    ''' upper-cased. ReadTilEntitySection leaves ValueString on the marker that DXF_File_Read and
    ''' the entity readers test next, so these fields carry state between those calls and must not
    ''' be reset in between.
    ''' </summary>
    Private CodeString As String
    Private ValueString As String
    ''' <summary>
    ''' Raw imported points, 1-based, before VerifyAirfoilFormat moves, scales and rotates them into
    ''' X_Data/Y_Data; index 250 is the highest, matching the 250-point limit the DXF readers
    ''' enforce.
    ''' </summary>
    Dim X_Temp(250) As Double, Y_Temp(250) As Double, Z_Temp(250) As Double
    Dim EditBuffer As String
    ''' <summary>
    ''' Number of VERTEX values that Preliminary_Read counted in the polyline it found;
    ''' ReadPolyLineEntity derives its sampling step from it.
    ''' </summary>
    Private VertexCount As Integer
    ''' <summary>
    ''' Set by ReadCodeLine when a read fails with file 1 at its end, while other read failures set
    ''' ErrorFlag; the DXF callers test both.
    ''' </summary>
    Dim EndFileError As Boolean
    ''' <summary>
    ''' Opens one of three help pages from the Help folder under Current_Directory, chosen by the
    ''' import mode checked on Form1's File menu: the DXF page first, then the XYZ page, otherwise
    ''' the page for plain data files.
    ''' </summary>
    Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        ' The clipboard holds the last picture made by DrawTheAirfoil_DataGridView_Control; making
        ' it the control's Image keeps the drawing through repaints, which erase lines drawn
        ' straight onto the control's surface.
        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage 'Save the current drawing
        If Form1.mnuFileOpenDXF.Checked Then 'DXF
            ShellExecute(0, vbNullString, "HelpImportdxf.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
        Else 'XYZ
            If Form1.mnuFileOpenXYZ.Checked = True Then
                ShellExecute(0, vbNullString, "HelpImportxyz.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
            Else
                ShellExecute(0, vbNullString, "HelpDataFiles.htm", vbNullString, Current_Directory & "Help\", SW_SHOWNORMAL)
            End If
        End If
    End Sub
    Private Sub frmInput_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        ' Places the dialog 20 pixels down and to the right of the main form's top-left corner.
        Me.Top = ((Form1.Top + 20))
        Me.Left = ((Form1.Left + 20))
        DataGridView1.RowCount = 250
        ' Taken before anything can change the section, so that Cancel can restore the header, the
        ' count and the chord-unit points exactly as they were.
        Header_Save = Header(Airfoil)
        Foil_Data_Count_Save = Foil_Data_Count(Airfoil)

        ' An empty section gets 250 blank rows to type into, the same number as the highest index
        ' of the point arrays.
        If Foil_Data_Count(Airfoil) = 0 Then 'Initial size is 250
            For I = 1 To 250
                DataGridView1(0, I - 1).Value = ""
                DataGridView1(1, I - 1).Value = ""
            Next I
        Else
            For I = 1 To Foil_Data_Count(Airfoil)
                Air_Foil_Data_X_Save(I) = Air_Foil_Data_X(I, Airfoil)
                Air_Foil_Data_Y_Save(I) = Air_Foil_Data_Y(I, Airfoil)
            Next I
            DataGridView1.RowCount = Foil_Data_Count(Airfoil)
            For I = 1 To Foil_Data_Count(Airfoil)
                ' Stored points are in chord units centred on mid-chord; dividing by Chord and
                ' adding 0.5 puts x between 0 and 1. With Chord 200, a stored x of -100 becomes
                ' 0.0, 100 becomes 1.0, and a stored y of 12 becomes 0.06.
                X_Data(I) = 0.5 + Air_Foil_Data_X(I, Airfoil) / Chord(Airfoil)
                Y_Data(I) = Air_Foil_Data_Y(I, Airfoil) / Chord(Airfoil)
                DataGridView1(0, I - 1).Value = FormatNumber(X_Data(I), 6)
                DataGridView1(1, I - 1).Value = FormatNumber(Y_Data(I), 6)
            Next I
        End If
        ResetFocus_DataGridView_Control()
        ' In edit mode the loaded section is drawn at once; otherwise the form was opened to
        ' import a file, so the file dialog is shown straight away.
        If Form1.mnuEditCoordinateData.Checked = True Then
            DrawTheAirfoil_DataGridView_Control()
        Else
            mnuFileOpen_Click(mnuFileOpen, New System.EventArgs())
        End If
    End Sub
    Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
        ' Any runtime error jumps to ErrHandler, which shows the error text and then runs on into
        ' the StopReadXYZ cleanup that the XYZ branch also uses.
        On Error GoTo ErrHandler
        Dim I, N, CI As Integer
        Dim X(2) As Double
        Dim MsgValue As Integer
        Dim RealFileName, Data_String As String
        Dim Xmin, Xmax, Nxo2, Nxo2m1 As Double
        Dim Flag As Boolean

        ErrorFlag = False
        Me.CommonDialog1Open.ShowReadOnly = False
        Me.CommonDialog1Open.InitialDirectory = Airfoil_Directory
        ' The filter offered follows the import mode checked on Form1: DXF drawings, any file for
        ' x, y, z data, or .dat then .cor first for the classic formats.
        If Form1.mnuFileOpenDXF.Checked Then
            Me.CommonDialog1Open.Filter = "Drawing Files(*.dxf) |*.dxf|All Files (*.*)|*.*"
        Else
            If Form1.mnuFileOpenXYZ.Checked Then
                Me.CommonDialog1Open.Filter = "All Files (*.*)|*.*"
            Else
                Me.CommonDialog1Open.Filter = "(*.dat) |*.dat| (*.cor) |*.cor|All Files (*.*)|*.*"
            End If
        End If
        Me.CommonDialog1Open.FilterIndex = 1
        Me.CommonDialog1Open.RestoreDirectory = False
        ' Only a confirmed dialog imports; cancelling goes to the final Else, which restores the
        ' saved section and closes the form.
        If Not Me.CommonDialog1Open.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Me.Air_Foil_File_1.Text = Me.CommonDialog1Open.FileName
            Data_File(Airfoil) = Me.Air_Foil_File_1.Text
            RealFileName = Me.Air_Foil_File_1.Text
            ' Scans back to the last backslash (92) or slash (47). "C:\foils\a.dat" gives "C:\foils\", with the
            ' trailing separator kept.
            N = Len(RealFileName)
            ' A file name with no separator runs N down to 0, and Mid then raises an error that
            ' ErrHandler reports.
            CI = Asc(Mid(RealFileName, N, 1))
            Do While Not (CI = 92 Or CI = 47)
                N = N - 1
                CI = Asc(Mid(RealFileName, N, 1))
            Loop
            Airfoil_Directory = Mid(RealFileName, 1, N)
            Call Form1.SaveDirectoryInformation() 'This subroutine would not run in the Utilities Module
            If Form1.mnuFileOpenDXF.Checked = True Then 'This imports only .DXF drawing files
                If Not (CommonDialog1Open.FileName = "") Then
                    Airfoil_Name.Text = ""
                    ResetFocus_DataGridView_Control()
                    ' Preliminary_Read must come first: besides checking for a usable entity and a
                    ' proper end marker, it sets VertexCount, on which ReadPolyLineEntity bases
                    ' its sampling step.
                    Preliminary_Read() 'Searches file for supported .dxf compatable drawing entites Line, Polyline or none
                    ' Every failing path in Preliminary_Read has already cleared the grid, so here
                    ' both flags are only reset to leave a clean state for the next attempt.
                    If ErrorFlag Or EndFileError Then
                        ErrorFlag = False
                        EndFileError = False
                        Exit Sub
                    End If
                    DXF_File_Read() 'Searches for and checks the data for valid airfoil drawings
                    ' DXF_File_Read leaves the drawing of the chosen entity on the clipboard;
                    ' copying it into Big_Picture.Image keeps it shown.
                    Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage 'Save the resulting drawing
                Else
                    If Not Foil_Data_Count(Airfoil) = 0 Then
                        DrawTheAirfoil_DataGridView_Control() 'Draw previous drawing
                        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
                    End If
                End If
            Else 'This imports both mixed coordinate set types, and plain x,y coordinate data files
                If Form1.mnuFileOpenXYZ.Checked = True Then 'This imports only .XYZ files and ignores the header
                    ErrorFlag = False
                    If Not (Data_File(Airfoil) = "") Then
                        FileOpen(1, Data_File(Airfoil), OpenMode.Input)
                        I = 1 'I is the line number
                        ' Asks for three numbers, so a line that holds only x and y is read with z
                        ' = 0.
                        ReadOneLine_DataGridView_Control(3, ErrorFlag, X) 'Ignore the first line which is supposed to be a header
                        If ErrorFlag Then 'Line 1 can be ignored if has numeric data this will be an XYZ file
                            MsgBox("There is non-numeric data in line 1 of the data file." & vbCrLf & _
                            "If is the airfoil name, it must be entered manually." & vbCrLf & vbCrLf & _
                            "This option that you have selected is intended to be used " & vbCrLf & _
                            "to import data in an x, y, z coordinate system.  Please " & vbCrLf & _
                            "refer to the Help files for additional information on the " & vbCrLf & _
                            "file data types.")
                            ErrorFlag = False 'Clear error
                        Else
                            'Add line 1 to x and y temporary arrays
                            If X(0) > 2 And X(1) > 2 And X(2) = 0 Then
                                MsgValue = MsgBox("The data may not be in x, y, z coordinate" & vbCrLf & _
                                "form.  Do you want to continue?" & vbCrLf & vbCrLf & _
                                "This option that you have selected is intended to be used " & vbCrLf & _
                                "to import data in an x, y, z coordinate system.  Please " & vbCrLf & _
                                "refer to the Help files for additional information on the " & vbCrLf & _
                                "file data types.", MsgBoxStyle.YesNo)
                                If MsgValue = vbNo Then GoTo StopReadXYZ
                                Flag = True
                            End If
                            X_Temp(I) = X(0) : Y_Temp(I) = X(1) : Z_Temp(I) = X(2)
                            I = I + 1
                        End If
                        ReadOneLine_DataGridView_Control(3, ErrorFlag, X) 'Ignore the second line which is supposed to be a blank line
                        If ErrorFlag Then 'Line 2 can be ignored if has numeric data this will be an XYZ file
                            MsgValue = MsgBox("There is non-numeric data in line 2 of the data file." & vbCrLf & _
                            "It has been ignored but the original data file should be" & vbCrLf & _
                            "checked for errors.  Do you want to continue?" & vbCrLf & vbCrLf & _
                            "This option that you have selected is intended to be used " & vbCrLf & _
                            "to import data in an x, y, z coordinate system.  Please " & vbCrLf & _
                            "refer to the Help files for additional information on the " & vbCrLf & _
                            "file data types.", MsgBoxStyle.YesNo)
                            If MsgValue = vbNo Then GoTo StopReadXYZ
                            ErrorFlag = False
                        Else
                            'Add line 2 to x and y temporary arrays
                            If X(0) > 2 And X(1) > 2 And X(2) = 0 Then
                                MsgValue = MsgBox("The data may not be in x, y, z coordinate" & vbCrLf & _
                                "form.  Do you want to continue?" & vbCrLf & vbCrLf & _
                                "This option that you have selected is intended to be used " & vbCrLf & _
                                "to import data in an x, y, z coordinate system.  Please " & vbCrLf & _
                                "refer to the Help files for additional information on the " & vbCrLf & _
                                "file data types.", MsgBoxStyle.YesNo)
                                If MsgValue = vbNo Then GoTo StopReadXYZ
                                Flag = True
                            End If
                            X_Temp(I) = X(0) : Y_Temp(I) = X(1) : Z_Temp(I) = X(2)
                            I = I + 1
                        End If
                        While Not EOF(1)
                            ReadOneLine_DataGridView_Control(3, ErrorFlag, X) 'Read the remaining coordinate points
                            If ErrorFlag Then
                                MsgValue = MsgBox("There is non-numeric data in line " & FormatNumber(I, 0) & " of the data file." & vbCrLf & vbCrLf & _
                                "It has been ignored but the original data file should be" & vbCrLf & _
                                "checked for errors.  Do you want to continue?" & vbCrLf & vbCrLf & _
                                "This option that you have selected is intended to be used " & vbCrLf & _
                                "to import data in an x, y, z coordinate system.  Please " & vbCrLf & _
                                "refer to the Help files for additional information on the " & vbCrLf & _
                                "file data types.", MsgBoxStyle.YesNo)
                                If MsgValue = vbNo Then GoTo StopReadXYZ
                                ErrorFlag = False : Flag = True
                            Else
                                X_Temp(I) = X(0) : Y_Temp(I) = X(1) : Z_Temp(I) = X(2)
                                I = I + 1
                            End If
                        End While
                        Foil_Data_Count(Airfoil) = I - 1
                        FileClose(1)
                        ' VerifyAirfoilFormat turns the raw x, y, z points into X_Data/Y_Data or
                        ' sets ErrorFlag; the grid is filled and drawn only when it succeeds.
                        Call VerifyAirfoilFormat()
                        If Not ErrorFlag Then
                            DataGridView1.RowCount = Foil_Data_Count(Airfoil)
                            For I = 1 To Foil_Data_Count(Airfoil)
                                DataGridView1(0, I - 1).Value = FormatNumber(X_Data(I), 6)
                                DataGridView1(1, I - 1).Value = FormatNumber(Y_Data(I), 6)
                            Next I
                            DrawTheAirfoil_DataGridView_Control()
                            Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
                            ' CheckData_DataGridView_Control reports and scrolls to the first
                            ' ordering or zero-length problem but does not undo the import.
                            CheckData_DataGridView_Control()
                        Else
                            MsgBox("The data does not form a valid airfoil" & vbCrLf & "in the expected x, y, z form.", MsgBoxStyle.OkOnly)
                            GoTo StopReadXYZ
                        End If
                    End If
                    ' Returning here keeps the XYZ branch from falling into the classic-format
                    ' code that shares this Else.
                    Exit Sub
                Else 'Import The old style .DAT and .COR formatted upper and lower surface, leading and tailing edge data files
                    If Not (CommonDialog1Open.FileName = "") Then
                        If Not (Data_File(Airfoil) = "") Then
                            FileOpen(1, Data_File(Airfoil), OpenMode.Input)
                            ' The first line is taken as the header whatever it holds, and later
                            ' becomes the airfoil name shown on the form.
                            Header(Airfoil) = LineInput(1)
                            ReadOneLine_DataGridView_Control(2, ErrorFlag, X) 'initial line of data file
                            If ErrorFlag Then 'Line 2 cannot be ignored and must be numeric in all formats
                                MsgBox("There is non-numeric data in line 2 of the data file" & vbCrLf & _
                                       "and it is not possible to determine the format type." & vbCrLf & _
                                       "Please refer to the help file for format information.")
                                FileClose(1)
                                ErrorFlag = False : ClearAll_DataGridView_Control() : Exit Sub
                            End If
                            Nxo2 = X(0) : Nxo2m1 = X(1)
                            If Nxo2 > 2 And Nxo2m1 > 2 Then 'Mixed upper, lower and TE, LE data
                                ' One more field is read and discarded before the first block
                                ' starts.
                                Input(1, Data_String)
                                ' The first block is stored backwards so that it ends at index 1
                                ' and the list runs straight on into the second block. With counts
                                ' 35 and 36, the first block fills indexes 35 down to 1, the
                                ' second fills 36 to 70, and the count becomes 35 + 36 - 1 = 70.
                                For I = Nxo2 To 1 Step -1
                                    'Note: This routine will read past EOF if the file has extra carriage returns
                                    ReadOneLine_DataGridView_Control(2, ErrorFlag, X)
                                    If ErrorFlag Then
                                        MsgBox("There is non-numeric data in the file.  The file appears to" & vbCrLf & _
                                               "be formated as a mixed upper and lower surface but there is" & vbCrLf & _
                                               "a problem.  This format is very specific in its construction." & vbCrLf & _
                                               "Please refer to the help file for format information.")
                                        FileClose(1)
                                        ErrorFlag = False : ClearAll_DataGridView_Control() : Exit Sub
                                    End If
                                    X_Data(I) = X(0) : Y_Data(I) = X(1)
                                Next I
                                If Not Nxo2m1 = 0 Then
                                    Input(1, Data_String) : Input(1, Data_String) 'Read and discard LE coords and Flag
                                    Foil_Data_Count(Airfoil) = Nxo2 + Nxo2m1 - 1
                                    For I = (Nxo2 + 1) To Foil_Data_Count(Airfoil)
                                        ReadOneLine_DataGridView_Control(2, ErrorFlag, X)
                                        If ErrorFlag Then
                                            MsgBox("There is non-numeric data in the file.  The file appears to" & vbCrLf & _
                                                   "be formated as a mixed upper and lower surface but there is" & vbCrLf & _
                                                   "a problem.  This format is very specific in its construction." & vbCrLf & _
                                                   "Please refer to the help file for format information.")
                                            FileClose(1)
                                            ErrorFlag = False : ClearAll_DataGridView_Control() : Exit Sub
                                        End If
                                        X_Data(I) = X(0) : Y_Data(I) = X(1)
                                    Next I
                                Else
                                    Foil_Data_Count(Airfoil) = Nxo2
                                End If
                            Else 'Mixed upper and lower surface data only
                                X_Data(1) = Nxo2 : Y_Data(1) = Nxo2m1
                                I = 2
                                While Not EOF(1)
                                    ReadOneLine_DataGridView_Control(2, ErrorFlag, X)
                                    If ErrorFlag Then
                                        MsgBox("There is non-numeric data in line " & FormatNumber(I + 1, 0) & " of the data file." & vbCrLf & _
                                               "It has been ignored but the original data file should be" & vbCrLf & _
                                               "checked for errors.")
                                        ErrorFlag = False
                                    Else
                                        X_Data(I) = X(0) : Y_Data(I) = X(1)
                                        I = I + 1
                                    End If
                                End While
                                Foil_Data_Count(Airfoil) = I - 1
                            End If
                            FileClose(1)
                            Airfoil_Name.Text = Header(Airfoil)

                            ' One pass finds the x range. Whatever the names say, Xmin ends up
                            ' holding the largest x and Xmax the smallest.
                            Xmin = X_Data(1) : Xmax = X_Data(1)
                            For N = 2 To Foil_Data_Count(Airfoil)
                                If Xmin < X_Data(N) Then Xmin = X_Data(N)
                                If Xmax > X_Data(N) Then Xmax = X_Data(N)
                            Next N
                            'Normalize the Data Points
                            If Not (Xmin = 1.0) Or Not (Xmax = 0) Then
                                MsgBox("The data is not normalized with the trailing edge at x = 1.0 and/or" & vbCrLf & _
                                       "the leading edge at x = 0.0.  It will be normalized but the" & vbCrLf & _
                                       "data file should be checked for errors.")
                                ' Unless x already runs from exactly 0 to 1, x is mapped so the
                                ' smallest becomes 0 and the largest 1, and y is divided by the
                                ' same range so the shape keeps its proportions. With x from 10 to
                                ' 210, x = 60 becomes (60 - 10) / 200 = 0.25, and y = 8 becomes
                                ' 0.04.
                                For N = 1 To Foil_Data_Count(Airfoil)
                                    X_Data(N) = X_Data(N) / (Xmin - Xmax) - Xmax / (Xmin - Xmax)
                                    Y_Data(N) = Y_Data(N) / (Xmin - Xmax)
                                Next N
                            End If
                            'Reverse Leading and Trailing Edges if reversed
                            If (Y_Data(2) - Y_Data(1)) / (X_Data(2) - X_Data(1)) < (Y_Data(Foil_Data_Count(Airfoil) - 1) - Y_Data(Foil_Data_Count(Airfoil))) / (X_Data(Foil_Data_Count(Airfoil) - 1) - X_Data(Foil_Data_Count(Airfoil))) Then
                                N = 1
                                For I = Foil_Data_Count(Airfoil) To 1 Step -1
                                    TempGridData(1, N - 1) = X_Data(I)
                                    TempGridData(2, N - 1) = Y_Data(I)
                                    N = N + 1
                                Next I
                            Else
                                For I = 1 To Foil_Data_Count(Airfoil)
                                    TempGridData(1, I - 1) = X_Data(I)
                                    TempGridData(2, I - 1) = Y_Data(I)
                                Next I
                            End If
                            ' Both branches stage into TempGridData, so this one loop copies the
                            ' result back into X_Data/Y_Data.
                            For I = 1 To Foil_Data_Count(Airfoil)
                                X_Data(I) = TempGridData(1, I - 1)
                                Y_Data(I) = TempGridData(2, I - 1)
                            Next I
                            DataGridView1.RowCount = Foil_Data_Count(Airfoil)
                            For I = 1 To Foil_Data_Count(Airfoil)
                                DataGridView1(0, I - 1).Value = FormatNumber(X_Data(I), 6)
                                DataGridView1(1, I - 1).Value = FormatNumber(Y_Data(I), 6)
                            Next I
                        End If
                        ' Once a file was chosen the grid goes back to its first row and the shape
                        ' is drawn, kept on Big_Picture and checked.
                        ResetFocus_DataGridView_Control()
                        DrawTheAirfoil_DataGridView_Control()
                        Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
                        CheckData_DataGridView_Control()
                    End If
                End If
            End If
        Else
            ' Dialog cancelled: the same restore as Cancel_Click. Recalculation_Flag is cleared,
            ' the display blanked, and the saved header, count and chord-unit points are copied
            ' back before the form closes.
            Me.CommonDialog1Open.FileName = ""
            Recalculation_Flag = False : BlankDisplay()
            Header(Airfoil) = Header_Save
            Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
            For N = 1 To Foil_Data_Count(Airfoil)
                Air_Foil_Data_X(N, Airfoil) = Air_Foil_Data_X_Save(N)
                Air_Foil_Data_Y(N, Airfoil) = Air_Foil_Data_Y_Save(N)
            Next N
            Me.Close()
        End If
        Exit Sub
' Reached by any runtime error in this method; after the message, execution continues into the
' cleanup below.
ErrHandler:
        MsgBox("The data file could not be imported." & vbCrLf & Err.Description)
' Shared cleanup for failed or declined imports: it closes file 1, clears both flags, blanks the
' display and resets the grid to 250 blank rows with a count of 0.
StopReadXYZ:
        FileClose(1)
        ErrorFlag = False : Flag = False
        BlankDisplay()
        ClearAll_DataGridView_Control()
    End Sub
    ''' <summary>
    ''' Checks point order and spacing and reports only the first problem, scrolling to it and
    ''' making its row current. Points are expected to fall in x from point 1 down to a minimum and
    ''' then rise strictly. Any runtime error, such as running past the arrays, ends the check
    ''' without a message.
    ''' </summary>
    Sub CheckData_DataGridView_Control()
        Dim I As Integer
        Dim Length As Double, Delta_X, Delta_Y As Double
        On Error GoTo CheckData_DataGridView_Control_Error
        ' Starts at point 3 and walks past the run where x falls. For x = 1.0, 0.6, 0.2, 0.0, 0.3,
        ' 0.8, 1.0 the walk stops at I = 5, the first point above the one before it.
        I = 3
        While X_Data(I) < X_Data(I - 1)
            I = I + 1
        End While
        ' From there x must rise strictly up to point Foil_Data_Count - 1; with the seven points
        ' above, points 5 and 6 are checked.
        While I < Foil_Data_Count(Airfoil)
            If X_Data(I) <= X_Data(I - 1) Then
                MsgBox("There is an error in the data at coordinate pair " & FormatNumber(I, 0) & vbCrLf & _
                "The x coordinate is less than or equal to the coordinates at " & FormatNumber((I - 1), 0))
                ' The faulty row has 0-based index I - 1, so starting the view at I - 3 shows two
                ' rows above it; near the top the view starts at row 0.
                If I > 3 Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = I - 3
                Else
                    DataGridView1.FirstDisplayedScrollingRowIndex = 0
                End If
                DataGridView1.CurrentCell = DataGridView1(0, I - 1)
                Exit Sub
            End If
            I = I + 1
        End While
        ' Second pass: two consecutive points that coincide make a zero-length panel. Points (0.5,
        ' 0.02) followed by (0.5, 0.02) give Length 0 and stop the check at that pair.
        I = 1
        While I < Foil_Data_Count(Airfoil)
            Delta_X = X_Data(I + 1) - X_Data(I)
            Delta_Y = Y_Data(I + 1) - Y_Data(I)
            Length = ((Delta_X ^ 2) + (Delta_Y ^ 2)) ^ 0.5
            If Length = 0 Then 'Coordinate data indicates a zero length chord on both the top and bottom
                MsgBox("There is an error in the data at coordinate pairs " & FormatNumber(I, 0) & " and " & FormatNumber(I + 1, 0) & vbCrLf & _
                "which resulted in a zero length panel")
                If I > 3 Then
                    DataGridView1.FirstDisplayedScrollingRowIndex = I - 2
                Else
                    DataGridView1.FirstDisplayedScrollingRowIndex = 0
                End If
                DataGridView1.CurrentCell = DataGridView1(0, I - 1)
                Exit Sub
            End If
            I = I + 1
        End While
        Exit Sub
CheckData_DataGridView_Control_Error:
    End Sub
    ''' <summary>
    ''' Redraws the whole section on Form1.Big_Picture. It clears an off-screen buffer to white,
    ''' joins consecutive points with black lines Airfoil_Screen_Width wide, renders the buffer to
    ''' the control and copies the same picture to the clipboard. Screen x is (X_Data - 0.5) *
    ''' Scale_Factor + Center_X and screen y is -Y_Data * Scale_Factor + Center_Y, so y is flipped
    ''' to point up. With Scale_Factor 400 and Center_X 300, x = 1.0 lands on pixel 500.
    ''' </summary>
    Public Sub DrawTheAirfoil_DataGridView_Control()
        Dim Index As Integer
        Dim X1, Y1, X2, Y2 As Integer
        ' These locals hide the fields of the same name; everything created in this method is
        ' disposed at the exit label.
        Dim currentContext As BufferedGraphicsContext
        Dim displayBuffer As BufferedGraphics
        'Creates a graphics buffer
        Dim GraphicsBuffer As New SolidBrush(Color.White)
        currentContext = BufferedGraphicsManager.Current
        Dim TargetGraphics As Graphics = Form1.Big_Picture.CreateGraphics
        displayBuffer = currentContext.Allocate(TargetGraphics, Form1.Big_Picture.DisplayRectangle)
        displayBuffer.Graphics.FillRectangle(GraphicsBuffer, New Rectangle(0, 0, Form1.Big_Picture.Width, Form1.Big_Picture.Height))

        Dim PenLine As New Pen(Color.FromArgb(255, 0, 0, 0), Airfoil_Screen_Width)
        ' Set only after the buffer exists, so that any drawing error still passes through the
        ' exit label, where the buffer, graphics, brush and pen are disposed.
        On Error GoTo DrawTheAirfoil_DataGridView_Control_Error
        Index = 1
        ' A blank first row makes the line start at point 2.
        If DataGridView1(0, Index - 1).Value Is "" Or DataGridView1(1, Index - 1).Value Is "" Then Index = Index + 1
        X1 = CInt((X_Data(Index) - 0.5) * Scale_Factor + Center_X)
        Y1 = CInt(-Y_Data(Index) * Scale_Factor + Center_Y)
        Index = Index + 1
        While Index < Foil_Data_Count(Airfoil) + 1
            ' A blank row is stepped over once, so the line bridges it. If that step passes the
            ' last point, the method leaves without rendering, and the screen and clipboard keep
            ' their previous picture.
            If DataGridView1(0, Index - 1).Value Is "" Or DataGridView1(1, Index - 1).Value Is "" Then
                Index = Index + 1
                If Index = Foil_Data_Count(Airfoil) + 2 Then
                    GoTo DrawTheAirfoil_DataGridView_Control_Exit
                End If
            End If
            X2 = CInt((X_Data(Index) - 0.5) * Scale_Factor + Center_X)
            Y2 = CInt(-Y_Data(Index) * Scale_Factor + Center_Y)
            displayBuffer.Graphics.DrawLine(PenLine, X1, Y1, X2, Y2)
            X1 = X2 : Y1 = Y2
            Index = Index + 1
        End While
        displayBuffer.Render()
        'Save to clipboard
        Dim image As New Bitmap(Form1.Big_Picture.Width - 10, Form1.Big_Picture.Height - 10)
        My.Computer.Clipboard.Clear()
        Using g As Graphics = Graphics.FromImage(image)
            displayBuffer.Render(g)
            My.Computer.Clipboard.SetImage(image)
        End Using
        image.Dispose()
DrawTheAirfoil_DataGridView_Control_Exit:
        displayBuffer.Dispose()
        TargetGraphics.Dispose()
        GraphicsBuffer.Dispose()
        PenLine.Dispose()
        Exit Sub
DrawTheAirfoil_DataGridView_Control_Error:
        Resume DrawTheAirfoil_DataGridView_Control_Exit
    End Sub
    ''' <summary>
    ''' Inserts a point at (0, 0) in front of the current row. Later points move down one index in
    ''' both the arrays and the grid, and the count grows by one. The two neighbours are marked with
    ''' red dots joined by a red line to show where the new point sits. Any error ends the method
    ''' without a message.
    ''' </summary>
    Private Sub AddLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddLine.Click
        On Error GoTo AddLine_Click_Error
        Dim CurrentRowIndex As Integer
        Dim Index As Integer
        Dim Xs, Ys, Xe, Ye As Integer
        Dim PenGridLine As New Pen(Color.FromArgb(255, 255, 0, 0), 1)
        Dim ClientGraphic As Graphics = Form1.Big_Picture.CreateGraphics

        CurrentRowIndex = DataGridView1.CurrentRow.Index + 1
        If CurrentRowIndex = 1 Then PenGridLine.Dispose() : ClientGraphic.Dispose() : Exit Sub 'Do not allow inserting a new coordinate before the leading edge
        DataGridView1.RowCount = DataGridView1.RowCount + 1

        ' Shifting runs from the end backwards so that each point is copied before it is
        ' overwritten. Inserting at row 3 of 10 points copies point 10 to 11 and so on down to
        ' point 3 to 4, and then point 3 is set to zero.
        For Index = Foil_Data_Count(Airfoil) + 1 To (CurrentRowIndex + 1) Step -1
            X_Data(Index) = X_Data(Index - 1) : Y_Data(Index) = Y_Data(Index - 1)

            DataGridView1(0, Index - 1).Value = FormatNumber(X_Data(Index), 6)
            DataGridView1(1, Index - 1).Value = FormatNumber(Y_Data(Index), 6)
        Next

        Foil_Data_Count(Airfoil) = Foil_Data_Count(Airfoil) + 1
        X_Data(CurrentRowIndex) = 0 : Y_Data(CurrentRowIndex) = 0
        ' When the loop ends, Index equals CurrentRowIndex, so these cells receive the new zero
        ' values without formatting.
        DataGridView1(0, CurrentRowIndex - 1).Value = X_Data(Index)
        DataGridView1(1, CurrentRowIndex - 1).Value = Y_Data(Index)

        ' After the shift the neighbours of the new point are points CurrentRowIndex - 1 and
        ' CurrentRowIndex + 1.
        Call DrawTheLocation_DataGridView_Control(CurrentRowIndex - 1)
        Call DrawTheLocation_DataGridView_Control(CurrentRowIndex + 1)

        Xs = CInt((X_Data(CurrentRowIndex - 1) - 0.5) * Scale_Factor + Center_X)
        Ys = CInt(-Y_Data(CurrentRowIndex - 1) * Scale_Factor + Center_Y)
        Xe = CInt((X_Data(CurrentRowIndex + 1) - 0.5) * Scale_Factor + Center_X)
        Ye = CInt(-Y_Data(CurrentRowIndex + 1) * Scale_Factor + Center_Y)
        ClientGraphic.DrawLine(PenGridLine, Xs, Ys, Xe, Ye)
        PenGridLine.Dispose() : ClientGraphic.Dispose()

        Exit Sub
AddLine_Click_Error:
    End Sub
    Public Sub DrawTheLocation_DataGridView_Control(ByRef I As Integer)
        Dim BrushLine As New SolidBrush(Color.Red)
        Dim ClientGraphic As Graphics = Form1.Big_Picture.CreateGraphics
        Dim Xs, Ys As Integer

        On Error GoTo DrawTheLocation_DataGridView_Control_Error
        If I < 1 Or I > Foil_Data_Count(Airfoil) Then BrushLine.Dispose() : ClientGraphic.Dispose() : Exit Sub
        If DataGridView1(0, I - 1).Value Is "" Or DataGridView1(1, I - 1).Value Is "" Then BrushLine.Dispose() : ClientGraphic.Dispose() : Exit Sub
        Xs = CInt((X_Data(I) - 0.5) * Scale_Factor + Center_X)
        Ys = CInt(-Y_Data(I) * Scale_Factor + Center_Y)
        ClientGraphic.FillEllipse(BrushLine, New Rectangle(Xs - Circle_Screen_Medium / 2, Ys - Circle_Screen_Medium / 2, Circle_Screen_Medium, Circle_Screen_Medium))

        BrushLine.Dispose() : ClientGraphic.Dispose()
        Exit Sub
DrawTheLocation_DataGridView_Control_Error:
    End Sub
    ''' <summary>
    ''' After confirmation, empties the name, the file name and the grid (250 blank rows) and sets
    ''' the count to 0. X_Data/Y_Data keep their values but are no longer counted, and Refresh
    ''' repaints the picture box, dropping lines drawn straight onto it.
    ''' </summary>
    Private Sub DeleteAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteAll.Click
        On Error GoTo DeleteAll_Click_Error
        Dim Index, MsgValue As Integer
        MsgValue = MsgBox("Are you sure you want to delete all?", MsgBoxStyle.YesNo)
        If MsgValue = MsgBoxResult.Yes Then
            Airfoil_Name.Text = ""
            Air_Foil_File_1.Text = ""
            Foil_Data_Count(Airfoil) = 0
            DataGridView1.RowCount = 250
            For Index = 1 To 250
                DataGridView1(0, Index - 1).Value = ""
                DataGridView1(1, Index - 1).Value = ""
            Next Index
            Form1.Big_Picture.Refresh()
        Else
            Exit Sub
        End If
        Exit Sub
DeleteAll_Click_Error:
    End Sub
    ''' <summary>
    ''' Removes the current row's point by moving every later point up one index, shrinks the count
    ''' and the grid by one, then checks and redraws. Deleting row 3 of 10 copies points 4 to 10
    ''' into 3 to 9. Any error ends the method without a message.
    ''' </summary>
    Private Sub DeleteLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteLine.Click
        Dim CurrentRowIndex As Integer
        Dim Index As Integer

        On Error GoTo DeleteLine_Click_Error
        CurrentRowIndex = DataGridView1.CurrentRow.Index + 1

        For Index = CurrentRowIndex + 1 To Foil_Data_Count(Airfoil)
            X_Data(Index - 1) = X_Data(Index) : Y_Data(Index - 1) = Y_Data(Index)
            DataGridView1(0, Index - 2).Value = FormatNumber(X_Data(Index - 1), 6)
            DataGridView1(1, Index - 2).Value = FormatNumber(Y_Data(Index - 1), 6)
        Next
        Foil_Data_Count(Airfoil) = Foil_Data_Count(Airfoil) - 1
        DataGridView1.RowCount = DataGridView1.RowCount - 1
        CheckData_DataGridView_Control()
        DrawTheAirfoil_DataGridView_Control()
        Exit Sub
DeleteLine_Click_Error:
    End Sub
    ''' <summary>
    ''' Clicking, scrolling and entering a cell all redraw the section and then mark the current
    ''' row's point, so the red dot follows the selection.
    ''' </summary>
    Private Sub DataGridView1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataGridView1.Click
        DrawTheAirfoil_DataGridView_Control()
        DrawTheLocation_DataGridView_Control(DataGridView1.CurrentRow.Index + 1)
    End Sub
    Private Sub DataGridView1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataGridView1.Scroll
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub ' Mono raises Scroll on every resize, before any row is current
        DrawTheAirfoil_DataGridView_Control()
        DrawTheLocation_DataGridView_Control(DataGridView1.CurrentRow.Index + 1)
    End Sub
    ''' <summary>
    ''' CellEnter also fires when the selection moves with the keyboard, so the dot follows arrow
    ''' keys as well.
    ''' </summary>
    Private Sub DataGridView1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataGridView1.CellEnter
        DrawTheAirfoil_DataGridView_Control()
        DrawTheLocation_DataGridView_Control(DataGridView1.CurrentRow.Index + 1)
    End Sub
    ''' <summary>
    ''' After a cell edit, the text is converted to Double by assigning it to Answer. Text that
    ''' cannot be converted raises an error, which is handled by restoring both cells of the row
    ''' from the arrays. A changed value goes into X_Data or Y_Data by column, is shown with six
    ''' decimals and redrawn; an emptied cell is left as it is. Typing 0.25 in column 0 of row index
    ''' 4 sets X_Data(5) to 0.25 and shows 0.250000.
    ''' </summary>
    Private Sub DataGridView1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DataGridView1.CellEndEdit
        Dim Answer As Double
        On Error GoTo DataGridView1_LeaveCell_Error
        If DataGridView1.CurrentCell.Value <> "" Then
            Answer = DataGridView1.CurrentCell.Value
        Else
            Exit Sub
        End If
        ' A value typed below the last point extends the section to that row.
        If DataGridView1.CurrentRow.Index + 1 > Foil_Data_Count(Airfoil) Then Foil_Data_Count(Airfoil) = DataGridView1.CurrentRow.Index + 1

        If DataGridView1.CurrentCell.ColumnIndex = 0 Then
            If Not Answer = X_Data(DataGridView1.CurrentRow.Index + 1) Then
                X_Data(DataGridView1.CurrentRow.Index + 1) = Answer
                DataGridView1(0, DataGridView1.CurrentRow.Index).Value = FormatNumber(Answer, 6)
                DrawTheAirfoil_DataGridView_Control()
                DrawTheLocation_DataGridView_Control(DataGridView1.CurrentRow.Index + 1)
                Exit Sub
            End If
        Else
            If Not Answer = Y_Data(DataGridView1.CurrentRow.Index + 1) Then
                Y_Data(DataGridView1.CurrentRow.Index + 1) = Answer
                DataGridView1(1, DataGridView1.CurrentRow.Index).Value = FormatNumber(Answer, 6)
                DrawTheAirfoil_DataGridView_Control()
                DrawTheLocation_DataGridView_Control(DataGridView1.CurrentRow.Index + 1)
                Exit Sub
            End If
        End If
        ' Reached only when the value did not change; both cells are rewritten with six decimals,
        ' so an entry such as .5 shows as 0.500000.
        DataGridView1(0, DataGridView1.CurrentRow.Index).Value = FormatNumber(X_Data(DataGridView1.CurrentRow.Index + 1), 6)
        DataGridView1(1, DataGridView1.CurrentRow.Index).Value = FormatNumber(Y_Data(DataGridView1.CurrentRow.Index + 1), 6)
        Exit Sub
DataGridView1_LeaveCell_Error:
        MsgBox("Only numeric data is allowed.")
        DataGridView1(0, DataGridView1.CurrentRow.Index).Value = FormatNumber(X_Data(DataGridView1.CurrentRow.Index + 1), 6)
        DataGridView1(1, DataGridView1.CurrentRow.Index).Value = FormatNumber(Y_Data(DataGridView1.CurrentRow.Index + 1), 6)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Discards every change: clears Recalculation_Flag, blanks the display and copies the saved
    ''' header, count and chord-unit points back before closing. Only the stored section is
    ''' restored; X_Data/Y_Data keep whatever the form left in them.
    ''' </summary>
    Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
        Dim I As Integer
        Recalculation_Flag = False : BlankDisplay()
        Header(Airfoil) = Header_Save
        Foil_Data_Count(Airfoil) = Foil_Data_Count_Save
        For I = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(I, Airfoil) = Air_Foil_Data_X_Save(I)
            Air_Foil_Data_Y(I, Airfoil) = Air_Foil_Data_Y_Save(I)
        Next I
        Me.Close()
    End Sub
    ''' <summary>
    ''' Parses up to N numbers from the next line of file 1 into X(0) to X(N - 1). Because the
    ''' caller passes its own array to the ParamArray, the values land in that array. ErrorFlag here
    ''' is the caller's variable, passed by reference, and is set on any failure, including reading
    ''' at end of file. Numbers are separated by blanks or tabs, and values missing at the end of a
    ''' line become 0, so "0.5 0.02" read with N = 3 gives X(2) = 0.
    ''' </summary>
    Public Sub ReadOneLine_DataGridView_Control(ByRef N As Integer, ByRef ErrorFlag As Boolean, ByVal ParamArray X() As Double)
        On Error GoTo ErrHandler
        Dim NL As Integer
        Dim NA As Integer
        Dim MA As Integer
        Dim DataLine As String = LineInput(1)
        DataLine = Trim(DataLine)
        ' Trimming and then adding one space means every number is followed by a terminator, and
        ' the remainder is exactly " " once all numbers have been taken.
        DataLine = DataLine + " "
        For NA = 0 To N - 1
            If DataLine = " " Then
                X(NA) = 0
            Else
                NL = 1
                MA = Asc(Mid(DataLine, NL, 1))
                ' Skips the blanks and tabs in front of each number.
                Do While (MA = 32) Or (MA = 9)
                    NL = NL + 1
                    MA = Asc(Mid(DataLine, NL, 1))
                Loop
                ' A number must begin with a minus sign, a decimal point or a digit; anything else
                ' sends the line to ErrHandler. "0.5,0.02" read with N = 2 fails on the second
                ' value because the remainder starts with the comma.
                If (MA = 45) Or (MA = 46) Or (MA > 47 And MA < 58) Then
                    DataLine = Mid(DataLine, NL, Len(DataLine) - NL + 1)
                    NL = 1
                    MA = Asc(Mid(DataLine, NL, 1))
                    ' Takes digits, points, signs and E or e, so an exponent form such as 1.5E-3
                    ' is read whole. The run is converted when it is assigned to X(NA), and a run
                    ' that does not convert raises an error caught by ErrHandler.
                    Do While ((MA = 45) Or (MA = 46) Or (MA > 47 And MA < 58) Or (MA = 69) Or (MA = 101) Or (MA = 43))
                        NL = NL + 1
                        MA = Asc(Mid(DataLine, NL, 1))
                    Loop
                    X(NA) = Mid(DataLine, 1, NL - 1)
                    DataLine = Mid(DataLine, NL, Len(DataLine))
                Else
                    GoTo ErrHandler
                End If
            End If
        Next NA
        Exit Sub
ErrHandler:
        ErrorFlag = True
    End Sub
    ''' <summary>
    ''' Empties the section: sets the count to 0, refreshes the picture and resets the grid to 250
    ''' blank rows.
    ''' </summary>
    Public Sub ClearAll_DataGridView_Control()
        Dim Index As Integer
        Foil_Data_Count(Airfoil) = 0
        Form1.Big_Picture.Refresh()
        DataGridView1.RowCount = 250
        DataGridView1.CurrentCell.Value = 0
        For Index = 1 To 250
            DataGridView1(0, Index - 1).Value = ""
            DataGridView1(1, Index - 1).Value = ""
        Next Index
        Exit Sub
    End Sub
    ''' <summary>
    ''' Scrolls to the first row and makes its x cell current, so that later uses of CurrentRow and
    ''' CurrentCell have a cell to work with.
    ''' </summary>
    Public Sub ResetFocus_DataGridView_Control()
        DataGridView1.FirstDisplayedScrollingRowIndex = 0
        DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.FirstDisplayedScrollingRowIndex) ' Mono gives no FirstDisplayedCell before the form is shown
    End Sub
    ''' <summary>
    ''' Writes the grid back to the stored section and closes. Recalculation_Flag is set first, so
    ''' even the early close on an empty section leaves it True. A missing name gives the user a
    ''' chance to go back, and any blank x or y cell within the count stops the write and scrolls
    ''' toward that row.
    ''' </summary>
    Private Sub UpdateCalcs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateCalcs.Click
        Dim MsgValue As Integer, N As Integer
        Recalculation_Flag = True
        On Error GoTo ErrorHandler
        If Foil_Data_Count(Airfoil) = 0 Then
            Me.Close()
            Exit Sub
        End If
        If Airfoil_Name.Text = "" Then
            MsgValue = MsgBox("There is no airfoil name.  Do you" & vbCrLf & _
            "want to name it before continuing?", MsgBoxStyle.YesNo)
            If MsgValue = vbYes Then Exit Sub
        End If
        For N = 1 To Foil_Data_Count(Airfoil)
            If DataGridView1(0, N - 1).Value Is "" Then GoTo ErrorHandler
            If DataGridView1(1, N - 1).Value Is "" Then GoTo ErrorHandler
        Next N
        Header(Airfoil) = Airfoil_Name.Text
        ' Converts back to chord units centred on mid-chord, the inverse of the load conversion.
        ' With Chord 200, X_Data 0.25 becomes -50 and Y_Data 0.06 becomes 12.
        For N = 1 To Foil_Data_Count(Airfoil)
            Air_Foil_Data_X(N, Airfoil) = (X_Data(N) - 0.5) * Chord(Airfoil)
            Air_Foil_Data_Y(N, Airfoil) = Y_Data(N) * Chord(Airfoil)
        Next N
        Me.Close()
        Exit Sub
' Any error lands here, not just a blank cell, and it is reported against the current N; the form
' stays open.
ErrorHandler:
        Err.Clear()
        MsgBox("There is blank data in the file at line " & FormatNumber(N, 0))
        If N > 3 Then
            DataGridView1.FirstDisplayedScrollingRowIndex = N - 2
        Else
            DataGridView1.FirstDisplayedScrollingRowIndex = 1
        End If
        DataGridView1.FirstDisplayedScrollingRowIndex = N - 1
    End Sub
    ''' <summary>
    ''' Scans the chosen DXF file, which stores each item as a group-code line followed by a value
    ''' line, read in pairs by ReadCodeLine. It finds the first POLYLINE or LINE entity. For a LINE
    ''' it reads through to ENDSEC; for a polyline it counts the VERTEX entries into VertexCount. It
    ''' then reads on to the EOF value, so a file that stops early is caught before any data is
    ''' used. Each failure that shows a message also closes file 1, clears the grid and leaves
    ''' ErrorFlag or EndFileError set for mnuFileOpen_Click to test.
    ''' </summary>
    Private Sub Preliminary_Read() 'Reads the Line or Polyline or neither Entity
        On Error GoTo Preliminary_Read_ErrorHandler
        If Not Data_File(Airfoil) = "" Then
            FileOpen(1, Data_File(Airfoil), OpenMode.Input)
            ValueString = ""
            'Conduct a preliminary search for an entity section
            While (Not ValueString = "POLYLINE") And (Not ValueString = "LINE")
                Call ReadCodeLine(CodeString, ValueString)
                If (ValueString = "EOF") Or EndFileError Or ErrorFlag Then
                    MsgBox("All available data has been sampled" & vbCrLf & _
                           "and no supported drawing entity was found." & vbCrLf & vbCrLf & _
                           "If the file contains a valid airfoil that" & vbCrLf & _
                           "is properly formatted as a .dxf drawing," & vbCrLf & _
                           "please contact support@wingsection.example" & vbCrLf & _
                           "and you may receive a free upgrade.")
                    FileClose(1)
                    ClearAll_DataGridView_Control()
                    ErrorFlag = True
                    Exit Sub
                End If
            End While
            If ValueString = "LINE" Then
                ValueString = ""
                While Not ValueString = "ENDSEC" 'clear out the remainder of the line entity to avoid conflict with polyline entity
                    Call ReadCodeLine(CodeString, ValueString)
                    If ErrorFlag Or EndFileError Then
                        MsgBox("It is not possible to process the file." & vbCrLf & _
                                "There was no supported drawing entity AND" & vbCrLf & _
                                "there was no valid End-Of-File marker." & vbCrLf & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        ClearAll_DataGridView_Control()
                        Exit Sub
                    End If
                End While
            Else 'ValueString = "POLYLINE"
                ValueString = ""
                ' After POLYLINE, reading goes on to the CONTINUOUS or ACDB2DPOLYLINE value.
                ' ReadTilEntitySection stops at the same two values, and ReadPolyLineEntity starts
                ' from there.
                While (Not ValueString = "CONTINUOUS") And (Not ValueString = "ACDB2DPOLYLINE") And (Not ValueString = "EOF")
                    Call ReadCodeLine(CodeString, ValueString)
                    If ErrorFlag Or EndFileError Then
                        MsgBox("It is not possible to process the file." & vbCrLf & _
                                "There was no supported drawing entity AND" & vbCrLf & _
                                "there was no valid End-Of-File marker." & vbCrLf & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        ClearAll_DataGridView_Control()
                        Exit Sub
                    End If
                    If ValueString = "EOF" Then
                        MsgBox("All available data has been sampled" & vbCrLf & _
                               "and no supported drawing entity was found." & vbCrLf & vbCrLf & _
                               "If the file contains a valid airfoil that" & vbCrLf & _
                               "is properly formatted as a .dxf drawing," & vbCrLf & _
                               "please contact support@wingsection.example" & vbCrLf & _
                               "and you may receive a free upgrade.")
                        FileClose(1)
                        ClearAll_DataGridView_Control()
                        ErrorFlag = True
                        Exit Sub
                    End If
                End While
                If (ValueString = "CONTINUOUS") Or (ValueString = "ACDB2DPOLYLINE") Then
                    VertexCount = 0
                    ValueString = ""
                    ' Counts every VERTEX value up to SEQEND. This full count, not the number of
                    ' points later kept, sets the sampling step.
                    While Not ValueString = "SEQEND"
                        Call ReadCodeLine(CodeString, ValueString)
                        If ErrorFlag Or EndFileError Then
                            MsgBox("It is not possible to process the file." & vbCrLf & _
                                    "It is in a format that is not compatible" & vbCrLf & _
                                    "with AeroFoil supported drawing entities." & vbCrLf & vbCrLf & _
                                    "If the file contains a valid airfoil that" & vbCrLf & _
                                    "is properly formatted as a .dxf drawing," & vbCrLf & _
                                    "please contact support@wingsection.example" & vbCrLf & _
                                    "and you may receive a free upgrade.")
                            FileClose(1)
                            ClearAll_DataGridView_Control()
                            Exit Sub
                        End If
                        If ValueString = "VERTEX" Then VertexCount = VertexCount + 1
                    End While
                Else
                    ErrorFlag = True
                    MsgBox("It is not possible to process the file." & vbCrLf & _
                            "It is in a format that is not compatible" & vbCrLf & _
                            "with AeroFoil supported drawing entities." & vbCrLf & vbCrLf & _
                            "If the file contains a valid airfoil that" & vbCrLf & _
                            "is properly formatted as a .dxf drawing," & vbCrLf & _
                            "please contact support@wingsection.example" & vbCrLf & _
                            "and you may receive a free upgrade.")
                    FileClose(1)
                    ClearAll_DataGridView_Control()
                    Exit Sub
                End If
            End If
            ValueString = ""
            ' Reads on to the EOF value; EndFileError also ends this loop, without a message, and
            ' the caller then stops on that flag.
            While (ValueString <> "EOF") And (Not EndFileError) 'Check the remainder of the file for errors or end of file
                Call ReadCodeLine(CodeString, ValueString)
                If ErrorFlag Then
                    MsgBox("It is not possible to process the file." & vbCrLf & _
                            "It is in a format that is not compatible" & vbCrLf & _
                            "with AeroFoil supported drawing entities." & vbCrLf & vbCrLf & _
                            "If the file contains a valid airfoil that" & vbCrLf & _
                            "is properly formatted as a .dxf drawing," & vbCrLf & _
                            "please contact support@wingsection.example" & vbCrLf & _
                            "and you may receive a free upgrade.")
                    FileClose(1)
                    ClearAll_DataGridView_Control()
                    Exit Sub
                End If
            End While
            FileClose(1)
            ' Reports the step Int((VertexCount - 1) / 250) + 1. 600 vertices give a step of 3.
            If Not VertexCount <= 250 Then
                MsgBox("The Polyline entity contains approximately" & vbCrLf & _
                FormatNumber(VertexCount, 0) & " coordinate pairs." & vbCrLf & _
                "AeroFoil is limited to a maximum of 250." & vbCrLf & vbCrLf & _
                "Only 1 pair out of " & FormatNumber(Int((VertexCount - 1) / 250) + 1, 0) & " will be sampled.")
            End If
        End If
        Exit Sub
Preliminary_Read_ErrorHandler: 'Troubleshooting Purposes Only
        MsgBox("There was an unexpected error." & vbCrLf & vbCrLf & _
                "If the file contains a valid airfoil that" & vbCrLf & _
                "is properly formatted as a .dxf drawing," & vbCrLf & _
                "please contact support@wingsection.example" & vbCrLf & _
                "and you may receive a free upgrade.")
        FileClose(1)
        ClearAll_DataGridView_Control()
        ErrorFlag = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Reads the DXF file twice. The first pass walks every supported entity, loads it into
    ''' X_Temp/Y_Temp/Z_Temp through ReadPolyLineEntity or ReadLineEntity, and counts those with at
    ''' least 30 points that pass VerifyAirfoilFormat; an entity that fails verification ends the
    ''' import. The second pass reopens the file, shows each entity that passes verification in the
    ''' grid and the drawing, and asks the user until one is accepted. Declining every one runs into
    ''' the EOF value and leaves the count at 0.
    ''' </summary>
    Private Sub DXF_File_Read() 'Handles the Lines or Polyline
        On Error GoTo ErrHandlerUnknownError
        Dim I, N, Answer As Integer
        Dim Flag As Boolean
        ErrorFlag = False
        If Not Data_File(Airfoil) = "" Then
            FileOpen(1, Data_File(Airfoil), OpenMode.Input)
            N = 0
            ' The first pass ends when ReadTilEntitySection reaches the EOF value and sets
            ' ErrorFlag; a reader that fails and sets the flag also ends it.
            While Not ErrorFlag
                Call ReadTilEntitySection()
                If Not ErrorFlag Then
                    ' ReadTilEntitySection leaves ValueString on the marker that picks the reader:
                    ' a polyline marker, or ACDBENTITY for a LINE.
                    If ValueString = "CONTINUOUS" Or ValueString = "ACDB2DPOLYLINE" Then
                        Call ReadPolyLineEntity()
                    ElseIf ValueString = "ACDBENTITY" Then
                        Call ReadLineEntity()
                    Else
                        MsgBox("There is no valid airfoil data in the file." & vbCrLf & vbCrLf & _
                        "Terminating.")
                        FileClose(1)
                        ClearAll_DataGridView_Control()
                        GoTo ErrHandler
                    End If
                    If Not ErrorFlag Then
                        ' An entity under 30 points gets a warning but is neither counted nor
                        ' rejected, and the scan goes on.
                        If Foil_Data_Count(Airfoil) < 30 Then
                            MsgBox("A drawing entity is in a supported form; however, there" & vbCrLf & _
                            "are not enough points to define a valid airfoil.  Use your" & vbCrLf & _
                            "drawing program, remove everthing that is not part of" & vbCrLf & _
                            "the airfoil and try again.")
                        Else
                            Call VerifyAirfoilFormat() 'Verify that it meets AeroFoil formatting requirements
                            If Not ErrorFlag Then 'This entity appears to be valid
                                N = N + 1
                            Else 'This entity does not appear to be valid. (It may have an airfoil internal segment, it may not be closed, it may have extraneous data, it may have a zero length chord or other error.)
                                MsgBox("A drawing entity is in a supported form; however, there" & vbCrLf & _
                                "is a significant problem with the data.  It may not" & vbCrLf & _
                                "form a closed polygon, there may be extraneous data," & vbCrLf & _
                                "or it may have a apparent zero-length chord.  Use your" & vbCrLf & _
                                "drawing program, remove everthing that is not part of" & vbCrLf & _
                                "the airfoil and try again.")
                                FileClose(1)
                                ClearAll_DataGridView_Control()
                                GoTo ErrHandler
                            End If
                        End If
                    End If
                End If
            End While
            If N = 0 Then
                MsgBox("There is no valid airfoil data in the file." & vbCrLf & vbCrLf & _
                "Terminating.")
                FileClose(1)
                ClearAll_DataGridView_Control()
                GoTo ErrHandler
            ElseIf N = 1 Then
                MsgBox("There is only 1 valid airfoil in the file.")
            Else
                MsgBox("There are " & FormatNumber(N, 0) & " valid airfoils in the file.")
            End If
            ' Second pass from the start of the file; Flag stays True until the user accepts an
            ' entity.
            FileClose(1)
            ErrorFlag = False : Flag = True
            FileOpen(1, Data_File(Airfoil), OpenMode.Input)
            While Flag
                Call ReadTilEntitySection()
                If ErrorFlag Then
                    MsgBox("All available data has been sampled" & vbCrLf & _
                           "and no airfoil has been imported." & vbCrLf & vbCrLf & _
                           "Terminating.")
                    FileClose(1)
                    ClearAll_DataGridView_Control()
                    GoTo ErrHandler
                End If
                ' Unlike the first pass, anything that is not a polyline marker goes to
                ' ReadLineEntity here.
                If ValueString = "CONTINUOUS" Or ValueString = "ACDB2DPOLYLINE" Then
                    Call ReadPolyLineEntity()
                Else
                    Call ReadLineEntity()
                End If
                If Not ErrorFlag Then
                    Call VerifyAirfoilFormat() 'Verify that it meets AeroFoil format requirements
                    If Not ErrorFlag Then 'This entity appears to be valid
                        DataGridView1.RowCount = Foil_Data_Count(Airfoil)
                        For I = 1 To Foil_Data_Count(Airfoil)
                            DataGridView1(0, I - 1).Value = FormatNumber(X_Data(I), 6)
                            DataGridView1(1, I - 1).Value = FormatNumber(Y_Data(I), 6)
                        Next I
                        Call DrawTheAirfoil_DataGridView_Control()
                        'Verify that it is an acceptable airfoil
                        Call CheckData_DataGridView_Control() 'Verify that there is no data entry error
                        Answer = MsgBox("Is this the correct airfoil?", MsgBoxStyle.YesNo)
                        If Answer = vbNo Then
                            ' Declining clears the count and moves on to the next entity.
                            Foil_Data_Count(Airfoil) = 0
                        Else
                            Flag = False
                        End If
                    Else
                        ' In this pass an entity that fails verification is skipped without a
                        ' message.
                        ErrorFlag = False
                    End If
                End If
            End While
            FileClose(1)
        End If
        Exit Sub
ErrHandler: 'Reject drawing entities not on the supported list
        ' Blanks the display and empties the count, so nothing from a rejected file is left
        ' counted.
        Call BlankDisplay()
        ErrorFlag = False
        Foil_Data_Count(Airfoil) = 0
        Exit Sub
ErrHandlerUnknownError: 'Troubleshooting Purposes Only
        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmInput.DXF_File_Read subroutine." & vbCrLf & _
        "Please report the error to support@wingsection.example" & vbCrLf & _
        "If it was caused by a flaw in the AeroFoil Program, you will" & vbCrLf & _
        "be entitled to a free upgrade.")
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads one DXF pair from file 1, the group-code line and then the value line, each trimmed
    ''' and upper-cased so comparisons ignore padding and case. Every caller passes the CodeString
    ''' and ValueString fields, so those fields carry the pair. A failed read sets EndFileError when
    ''' file 1 is at its end and ErrorFlag otherwise.
    ''' </summary>
    Private Sub ReadCodeLine(ByRef CodeString As String, ByRef ValueString As String)
        On Error GoTo ReadCodeLine_Error
        CodeString = LineInput(1)
        ValueString = LineInput(1)
        CodeString = Trim(CodeString) : CodeString = UCase(CodeString)
        ValueString = Trim(ValueString) : ValueString = UCase(ValueString)
        Exit Sub
ReadCodeLine_Error:
        If EOF(1) Then
            EndFileError = True
        Else : ErrorFlag = True
        End If
    End Sub
    ''' <summary>
    ''' Moves file 1 forward to the next POLYLINE or LINE entity and on to its marker:
    ''' ACDB2DPOLYLINE or CONTINUOUS for a polyline, ACDBENTITY for a line. Reaching the EOF value
    ''' first sets ErrorFlag, which DXF_File_Read treats as the end of its scan.
    ''' </summary>
    Private Sub ReadTilEntitySection() 'Reads until a correct entity section or an EOF occurs
        On Error GoTo ReadTilEntitySection_Error
        ReadCodeLine(CodeString, ValueString)
        While (Not ValueString = "POLYLINE") And (Not ValueString = "LINE") And (Not ValueString = "EOF")
            ReadCodeLine(CodeString, ValueString)
            If ValueString = "EOF" Then
                ErrorFlag = True
                Exit Sub
            End If
        End While
        If ValueString = "EOF" Then
            ErrorFlag = True
            Exit Sub
        End If
        If ValueString = "POLYLINE" Then
            While (Not ValueString = "ACDB2DPOLYLINE") And (Not ValueString = "CONTINUOUS")
                ReadCodeLine(CodeString, ValueString)
                If ValueString = "EOF" Then
                    MsgBox("There was an unexpected End-Of-File." & vbCrLf & vbCrLf & _
                           "Terminating.")
                    ErrorFlag = True
                    Exit Sub
                End If
            End While
        Else 'ValueString = "LINE"
            While Not ValueString = "ACDBENTITY"
                ReadCodeLine(CodeString, ValueString)
                If ValueString = "EOF" Or EndFileError Then
                    MsgBox("There was an unexpected End-Of-File." & vbCrLf & vbCrLf & _
                           "Terminating.")
                    ErrorFlag = True
                    Exit Sub
                End If
            End While
        End If
        Exit Sub
ReadTilEntitySection_Error: 'Troubleshooting Purposes Only
        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmInput.ReadTilEntitySection subroutine." & vbCrLf & _
        "Please report the error to support@wingsection.example" & vbCrLf & _
        "If it was caused by a flaw in the AeroFoil Program, you will" & vbCrLf & _
        "be entitled to a free upgrade.")
        Call ClearAll_DataGridView_Control()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Loads the vertices of the current polyline into X_Temp/Y_Temp/Z_Temp from index 1 until
    ''' SEQEND or EOF, keeping the first vertex of each group of Dummy and skipping the rest. Each
    ''' kept vertex takes its coordinates from group codes 10, 20 and 30, and any code that is
    ''' absent leaves that coordinate at 0. A 251st kept point sets ErrorFlag.
    ''' </summary>
    Private Sub ReadPolyLineEntity() 'Reads the x and y points for each Vertex
        On Error GoTo ErrorHandlerInfiniteLoop_ReadPolyLineEntity
        Dim Dummy, N As Integer
        ' Dummy is the sampling step, the same one reported by Preliminary_Read. For 600 vertices
        ' the step is Int((600 - 1) / 250) + 1 = 3, so every third vertex is kept and 200 points result.
        Foil_Data_Count(Airfoil) = 0 : Dummy = Int((VertexCount - 1) / 250) + 1
        While True 'Possibility of an infinite loop
            ' Skips pairs up to group code 0, which starts the next entity; the value of that pair
            ' names the entity.
            While Not CodeString = "0"
                ReadCodeLine(CodeString, ValueString)
                If ErrorFlag Then
                    MsgBox("There was an unexpected error while reading the Polyline entity." & vbCrLf & vbCrLf & _
                            "If the file contains a valid airfoil that" & vbCrLf & _
                            "is properly formatted as a .dxf drawing," & vbCrLf & _
                            "please contact support@wingsection.example" & vbCrLf & _
                            "and you may receive a free upgrade.")
                    FileClose(1)
                    Exit Sub
                End If
                If ValueString = "EOF" Or ValueString = "SEQEND" Then Exit Sub
            End While
            ' Once a kept vertex has been read, CodeString is "0" again and ValueString names the
            ' next entity, so the skipping loop below starts from there without an extra read.
            If ValueString = "VERTEX" Then
                Foil_Data_Count(Airfoil) = Foil_Data_Count(Airfoil) + 1
                If Foil_Data_Count(Airfoil) = 251 Then
                    MsgBox("AeroFoil is limited to 250 coordinate points." & vbCrLf & _
                           "Terminating.")
                    FileClose(1)
                    ErrorFlag = True : Exit Sub
                End If
                X_Temp(Foil_Data_Count(Airfoil)) = 0 : Y_Temp(Foil_Data_Count(Airfoil)) = 0 : Z_Temp(Foil_Data_Count(Airfoil)) = 0
                ReadCodeLine(CodeString, ValueString)
                While Not CodeString = "0"
                    If CodeString = "10" Then X_Temp(Foil_Data_Count(Airfoil)) = ValueString
                    If CodeString = "20" Then Y_Temp(Foil_Data_Count(Airfoil)) = ValueString
                    If CodeString = "30" Then Z_Temp(Foil_Data_Count(Airfoil)) = ValueString
                    ReadCodeLine(CodeString, ValueString)
                    If ErrorFlag Then
                        MsgBox("There was an unexpected error while reading the Polyline entity." & vbCrLf & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        Exit Sub
                    End If
                End While
            ElseIf (ValueString = "EOF") Or (ValueString = "SEQEND") Then
                Exit Sub
            End If
            ' Each skipped vertex has its pairs read and discarded up to the next code 0; SEQEND
            ' or EOF during skipping ends the entity.
            For N = 2 To Dummy
                While Not CodeString = "0"
                    ReadCodeLine(CodeString, ValueString)
                    If ErrorFlag Then
                        MsgBox("There was an unexpected error while reading the Polyline entity." & vbCrLf & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        Exit Sub
                    End If
                    If ValueString = "EOF" Or ValueString = "SEQEND" Then
                        Exit Sub
                    End If
                End While
                If ValueString = "VERTEX" Then
                    ReadCodeLine(CodeString, ValueString)
                    While Not CodeString = "0"
                        ReadCodeLine(CodeString, ValueString)
                        If ErrorFlag Then
                            MsgBox("There was an unexpected error while reading the Polyline entity." & vbCrLf & vbCrLf & _
                                    "If the file contains a valid airfoil that" & vbCrLf & _
                                    "is properly formatted as a .dxf drawing," & vbCrLf & _
                                    "please contact support@wingsection.example" & vbCrLf & _
                                    "and you may receive a free upgrade.")
                            FileClose(1)
                            Exit Sub
                        End If
                    End While
                ElseIf (ValueString = "EOF") Or (ValueString = "SEQEND") Then
                    Exit Sub
                End If
            Next N
        End While
        Exit Sub
ErrorHandlerInfiniteLoop_ReadPolyLineEntity: 'Troubleshooting Purposes Only
        MsgBox("Error number " & Str(Err.Number) & " has occured in the Form21.ReadPolyLineEntity subroutine." & vbCrLf & _
        "Please report the error to support@wingsection.example" & vbCrLf & _
        "If it was caused by a flaw in the AeroFoil Program, you will" & vbCrLf & _
        "be entitled to a free upgrade.")
        ClearAll_DataGridView_Control()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Chains the LINE entities of the section into one point list. The first line gives two
    ''' points, its start (codes 10, 20, 30) and its end (codes 11, 21, 31), and each later line
    ''' adds only its end. A line whose start does not equal the previous end sets ErrorFlag, as
    ''' does a 251st point; reading stops at ENDSEC or EOF.
    ''' </summary>
    Private Sub ReadLineEntity() 'Reads the from-to points for each line
        On Error GoTo ErrorHandlerInfiniteLoop_ReadLineEntity
        Dim X1, Y1, Z1 As Double
        Foil_Data_Count(Airfoil) = 0
        While True 'Possibility of an infinite loop
            ' Reads up to the ACDBLINE subclass marker, after which the start and end coordinates
            ' follow.
            While Not ValueString = "ACDBLINE"
                ReadCodeLine(CodeString, ValueString)
                If ErrorFlag Then
                    MsgBox("There was an unexpected error while reading the Line entity." & vbCrLf & vbCrLf & _
                            "If the file contains a valid airfoil that" & vbCrLf & _
                            "is properly formatted as a .dxf drawing," & vbCrLf & _
                            "please contact support@wingsection.example" & vbCrLf & _
                            "and you may receive a free upgrade.")
                    FileClose(1)
                    Exit Sub
                End If
                If ValueString = "ENDSEC" Then Exit Sub
            End While
            If Not CodeString = "0" Then 'Unlock the while loop and continue
                Foil_Data_Count(Airfoil) = Foil_Data_Count(Airfoil) + 1 '2nd pt point (From point)
                If Foil_Data_Count(Airfoil) = 251 Then 'This is too many data points.
                    MsgBox("AeroFoil is limited to 250 coordinate points." & vbCrLf & _
                           "Terminating.")
                    FileClose(1)
                    ErrorFlag = True : Exit Sub
                End If
                ' The end point is stored at the new index, while the start is kept in X1, Y1, Z1
                ' for the chaining test.
                X_Temp(Foil_Data_Count(Airfoil)) = 0 : Y_Temp(Foil_Data_Count(Airfoil)) = 0 : Z_Temp(Foil_Data_Count(Airfoil)) = 0
                X1 = 0 : Y1 = 0 : Z1 = 0
                ReadCodeLine(CodeString, ValueString)
                While Not CodeString = "0"
                    If CodeString = "10" Or CodeString = "11" Or CodeString = "20" Or CodeString = "21" Or CodeString = "30" Or CodeString = "31" Then
                        If CodeString = "10" Then X1 = ValueString
                        If CodeString = "20" Then Y1 = ValueString
                        If CodeString = "30" Then Z1 = ValueString
                        If CodeString = "11" Then X_Temp(Foil_Data_Count(Airfoil)) = ValueString
                        If CodeString = "21" Then Y_Temp(Foil_Data_Count(Airfoil)) = ValueString
                        If CodeString = "31" Then Z_Temp(Foil_Data_Count(Airfoil)) = ValueString
                    End If
                    ReadCodeLine(CodeString, ValueString)
                    If ErrorFlag Then
                        MsgBox("There was an unexpected error while reading the Line entity." & vbCrLf & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        Exit Sub
                    End If
                End While
                ' First line: its end moves to index 2 and its start goes to index 1. A line from
                ' (1, 0, 0) to (0.9, 0.01, 0) gives point 1 = (1, 0, 0) and point 2 = (0.9, 0.01,
                ' 0), and the next line must start at (0.9, 0.01, 0).
                If Foil_Data_Count(Airfoil) = 1 Then '1st line entity
                    Foil_Data_Count(Airfoil) = 2
                    X_Temp(2) = X_Temp(1) : Y_Temp(2) = Y_Temp(1) : Z_Temp(2) = Z_Temp(1)
                    X_Temp(1) = X1 : Y_Temp(1) = Y1 : Z_Temp(1) = Z1
                Else '1 + m line entities
                    ' The comparison is exact, so a start that differs from the previous end in
                    ' any coordinate, however slightly, rejects the entity.
                    If (Not X_Temp(Foil_Data_Count(Airfoil) - 1) = X1) Or _
                        (Not Y_Temp(Foil_Data_Count(Airfoil) - 1) = Y1) Or _
                        (Not Z_Temp(Foil_Data_Count(Airfoil) - 1) = Z1) Then
                        MsgBox("There was an unexpected error while reading the Line entity." & vbCrLf & vbCrLf & _
                                "The From-To relationship that is required is incorrect." & vbCrLf & _
                                "If the file contains a valid airfoil that" & vbCrLf & _
                                "is properly formatted as a .dxf drawing," & vbCrLf & _
                                "please contact support@wingsection.example" & vbCrLf & _
                                "and you may receive a free upgrade.")
                        FileClose(1)
                        ErrorFlag = True : Exit Sub
                    End If
                End If
            End If
            If (ValueString = "ENDSEC") Or (ValueString = "EOF") Then Exit Sub
        End While
        Exit Sub
ErrorHandlerInfiniteLoop_ReadLineEntity: 'Troubleshooting Purposes Only
        MsgBox("Error number " & Str(Err.Number) & " has occured in the frmInput.ReadLineEntity subroutine." & vbCrLf & _
        "Please report the error to support@wingsection.example" & vbCrLf & _
        "If it was caused by a flaw in the AeroFoil Program, you will" & vbCrLf & _
        "be entitled to a free upgrade.")
        Call ClearAll_DataGridView_Control()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns the raw points in X_Temp/Y_Temp/Z_Temp into a flat section in X_Data/Y_Data, or sets
    ''' ErrorFlag. It picks a reference point N5 and a point N2 far from it, moves N2 to the origin
    ''' and divides everything by Fx2, the distance between the two. It then rotates twice so point
    ''' 1 lies on the positive x axis, and once more about x so the point farthest from that axis
    ''' has no z. A point left with |z| above 1E-10 rejects the data, and any runtime error also
    ''' sets ErrorFlag. X_Temp, Y_Temp and Z_Temp are overwritten along the way.
    ''' </summary>
    Sub VerifyAirfoilFormat()
        Dim Head(251) As Double
        Dim I, N2, N5, NN, MM As Integer
        Dim CosAlpha, Fx1, Fx2, Fy1, Fy2, Fz1, Fz2, Dum As Double
        On Error GoTo VerifyAirfoilFormat_Error
        ' The first comparison uses point 1's distance from (-1000, -1000, -1000), so the first
        ' pass records N5 = 1. For a point 1 at the origin that seed is (3 × 1000²)^0.5 ≈ 1732.05,
        ' and a later pass replaces N5 only when a distance from the origin beats it.
        Fx2 = 0 : Fx1 = ((X_Temp(1) + 1000) ^ 2 + (Y_Temp(1) + 1000) ^ 2 + (Z_Temp(1) + 1000) ^ 2) ^ 0.5
        For I = 1 To Foil_Data_Count(Airfoil)
            If Fx1 > Fx2 Then
                N5 = I : Fx2 = Fx1
            End If
            Fx1 = ((X_Temp(I) ^ 2 + Y_Temp(I) ^ 2 + Z_Temp(I) ^ 2) ^ 0.5)
        Next I
        ' Fy1, Fy2 and Fz2 hold reference point N5's x, y and z.
        Fy1 = X_Temp(N5) : Fy2 = Y_Temp(N5) : Fz2 = Z_Temp(N5)
        Fx2 = 0
        Fx1 = ((X_Temp(2) - Fy1) ^ 2 + (Y_Temp(2) - Fy2) ^ 2 + (Z_Temp(2) - Fz2) ^ 2) ^ 0.5
        ' Fx1 is computed at the end of each pass and compared on the next pass, so the index
        ' recorded is one past the point whose distance was compared.
        For I = 2 To Foil_Data_Count(Airfoil)
            If Fx1 > Fx2 Then
                N2 = I : Fx2 = Fx1
            End If
            Fx1 = ((X_Temp(I) - Fy1) ^ 2 + (Y_Temp(I) - Fy2) ^ 2 + (Z_Temp(I) - Fz2) ^ 2) ^ 0.5
        Next I
        ' N2 is stepped back by one, and Fx2 becomes that point's distance from the reference;
        ' this is the length that every coordinate is divided by.
        N2 = N2 - 1 : Fx2 = ((X_Temp(N2) - Fy1) ^ 2 + (Y_Temp(N2) - Fy2) ^ 2 + (Z_Temp(N2) - Fz2) ^ 2) ^ 0.5
        ' Point 1's offsets from the reference, each divided by Fx2; any offset above its limit
        ' (0.001 for x and z, 0.01 for y) rejects the points. When N5 is 1, all three are 0.
        Fx1 = Math.Abs((Fy1 - X_Temp(1)) / Fx2) : Fy1 = Math.Abs((Fy2 - Y_Temp(1)) / Fx2) : Fz1 = Math.Abs((Fz2 - Z_Temp(1)) / Fx2)
        If Fx1 > 0.001 Or Fy1 > 0.01 Or Fz1 > 0.001 Then
            ErrorFlag = True : Exit Sub
        End If
        ' Moves point N2 to the origin and scales by Fx2. With the reference at (100, 0, 0), N2 at
        ' (0, 0, 0) and Fx2 = 100, the reference maps to (1, 0, 0).
        For I = 1 To Foil_Data_Count(Airfoil)
            X_Data(I) = (X_Temp(I) - X_Temp(N2)) / Fx2
            Y_Data(I) = (Y_Temp(I) - Y_Temp(N2)) / Fx2
            Head(I) = (Z_Temp(I) - Z_Temp(N2)) / Fx2
        Next I
        For I = 1 To Foil_Data_Count(Airfoil)
            X_Temp(I) = X_Data(I) : Y_Temp(I) = Y_Data(I) : Z_Temp(I) = Head(I)
        Next I
        ' Rotation in the x-z plane by point 1's angle, with cos = x1 / r and sin = z1 / r, where
        ' r = (x1² + z1²)^0.5; it moves point 1 to (r, y1, 0). For point 1 at (0.6, 0, 0.8), r is
        ' 1 and the point becomes (1, 0, 0).
        Fx2 = ((X_Temp(1) ^ 2 + Z_Temp(1) ^ 2) ^ 0.5)
        If Not Fx2 = 0 Then
            Fz1 = Z_Temp(1) / Fx2 : CosAlpha = X_Temp(1) / Fx2
            For I = 1 To Foil_Data_Count(Airfoil)
                X_Data(I) = X_Temp(I) * CosAlpha + Z_Temp(I) * Fz1
                Head(I) = Z_Temp(I) * CosAlpha - X_Temp(I) * Fz1
            Next I
            For I = 1 To Foil_Data_Count(Airfoil)
                X_Temp(I) = X_Data(I) : Z_Temp(I) = Head(I)
            Next I
        End If
        ' The same rotation in the x-y plane brings point 1 onto the positive x axis, with y = 0.
        Fx2 = ((X_Temp(1) ^ 2 + Y_Temp(1) ^ 2) ^ 0.5)
        If Not Fx2 = 0 Then
            Fz1 = Y_Temp(1) / Fx2 : CosAlpha = X_Temp(1) / Fx2
            For I = 1 To Foil_Data_Count(Airfoil)
                'Rotate About The Maximum Thickness Point for the Y-Axis
                X_Data(I) = X_Temp(I) * CosAlpha + Y_Temp(I) * Fz1
                Y_Data(I) = Y_Temp(I) * CosAlpha - X_Temp(I) * Fz1
            Next I
            For I = 1 To Foil_Data_Count(Airfoil)
                X_Temp(I) = X_Data(I) : Y_Temp(I) = Y_Data(I)
            Next I
        End If
        ' Among points 2 to Foil_Data_Count - 1, N5 is reused for the point farthest from the x
        ' axis; rotating about x by that point's angle makes its z zero, so a flat section ends
        ' with every z near zero.
        Dum = 0 : N5 = 1
        For I = 2 To (Foil_Data_Count(Airfoil) - 1)
            If Math.Abs(Dum) < (Y_Temp(I) ^ 2 + Z_Temp(I) ^ 2) ^ 0.5 Then
                N5 = I : Dum = (Y_Temp(I) ^ 2 + Z_Temp(I) ^ 2) ^ 0.5
            End If
        Next I
        Fx2 = ((Y_Temp(N5) ^ 2 + Z_Temp(N5) ^ 2) ^ 0.5)
        If Not Fx2 = 0 Then
            Fz1 = Z_Temp(N5) / ((Y_Temp(N5) ^ 2 + Z_Temp(N5) ^ 2) ^ 0.5)
            CosAlpha = Y_Temp(N5) / ((Y_Temp(N5) ^ 2 + Z_Temp(N5) ^ 2) ^ 0.5)
            For I = 1 To Foil_Data_Count(Airfoil)
                'Rotate for zero Z_Temp values
                Y_Data(I) = Y_Temp(I) * CosAlpha + Z_Temp(I) * Fz1
                Head(I) = Z_Temp(I) * CosAlpha - Y_Temp(I) * Fz1
            Next I
        End If
        ' If the last rotation was skipped because that distance was 0, Head still holds the
        ' current z values. The 1E-10 limit is absolute and applies after scaling by Fx2.
        For I = 1 To Foil_Data_Count(Airfoil)
            If Math.Abs(Head(I)) > 0.0000000001 Then
                ErrorFlag = True : Exit Sub
            End If
        Next I
        ' Orientation check around point N2, which now sits at the origin: when the point two
        ' indexes after it is lower than the point two before it, the whole list is reversed. With
        ' 100 points, N2 = 50, Y_Data(52) = -0.02 and Y_Data(48) = 0.02, the list is reversed, and
        ' the old point 48 becomes index 53, two after the old point 50, now index 51.
        If Y_Data(N2 + 2) < Y_Data(N2 - 2) Then
            'Reverse Airfoil Direction Bottom Curve First To Top to Bottom
            NN = 1
            For MM = Foil_Data_Count(Airfoil) To 1 Step -1
                X_Temp(NN) = X_Data(MM) : Y_Temp(NN) = Y_Data(MM)
                NN = NN + 1
            Next MM
            For MM = 1 To Foil_Data_Count(Airfoil)
                X_Data(MM) = X_Temp(MM) : Y_Data(MM) = Y_Temp(MM)
            Next MM
        End If
        Exit Sub
VerifyAirfoilFormat_Error:
        ErrorFlag = True
    End Sub
End Class
