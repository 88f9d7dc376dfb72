' Exports the current airfoil's stored points to a DXF text file in one or more of three entity
' styles chosen by check boxes. The save handler scales each point by the typed chord length over
' the stored chord, shifts x by half a chord, and adds the typed X, Y and Z offsets. It then
' writes a single ENTITIES section ending with ENDSEC and EOF. It reads shared airfoil state such
' as Airfoil, Foil_Data_Count, Air_Foil_Data_X/Y, Chord and Header, updates Data_File and
' Airfoil_Directory, and then calls Form1 to save directory information. The load handler places
' this form relative to Form1's current position.
Option Strict Off
Option Explicit On
Friend Class frmDXFSave
	Inherits System.Windows.Forms.Form
	Private Sub frmDXFSave_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Top = Form1.Top + 20
		Me.Left = Form1.Left + 20
	End Sub
	Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
		' Loads any clipboard image into Form1's big picture, then passes the help page name and
		' the Help folder under Current_Directory to ShellExecute.
		Form1.Big_Picture.Image = My.Computer.Clipboard.GetImage
		ShellExecute(0, vbNullString, "HelpSavedxf.htm", vbNullString, Current_Directory & "Help\", 1)
	End Sub
    Private Sub AirfoilSaveDXF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AirfoilSaveDXF.Click
        Dim chord_coordinates As Double
        Dim Text As String
        Dim xl, yl, zl As Double
        Dim Extent, j_index As Integer
        ' With no points there is nothing to export, so the handler returns before showing the
        ' save dialog.
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        ' From here on, any runtime error jumps to Err_Renamed, which closes file 1 before
        ' reporting.
        On Error GoTo Err_Renamed
        ' Val returns 0 for blank or non-numeric text, so such input falls back to a chord of 1
        ' and the box is reset to show that value.
        chord_coordinates = Val(Chord_Length.Text)
        If chord_coordinates = 0 Then
            chord_coordinates = 1
            Chord_Length.Text = "1.0"
        End If
        ' These offsets are added to every exported point; blank boxes give 0.
        xl = Val(X_Coordinate.Text)
        yl = Val(Y_Coordinate.Text)
        zl = Val(Z_Coordinate.Text)
        ' The suggested file name comes from the airfoil's title line, so characters that are
        ' invalid in a file name raise an error that lands in Err_Renamed.
        Dim temp_Renamed As String = Header(Airfoil) & ".dxf"
        Me.CommonDialog1Save.FileName = temp_Renamed
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        CommonDialog1Save.Filter = "Drawing Files(*.dxf)|*.dxf| All Files (*.*)|*.*"
        CommonDialog1Save.FilterIndex = 1
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        If CommonDialog1Save.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Data_File(Airfoil) = CommonDialog1Save.FileName
        Dim s As String = Data_File(Airfoil)
        ' The backward scan needs a separator somewhere in the path; the dialog returns a full
        ' path, so one is present.
        j_index = Len(s)
        Dim strChar As Integer = Asc(Mid(s, j_index, 1))
        ' Walks back from the end of the chosen path to the last backslash or slash (code 92 or 47), so
        ' Airfoil_Directory keeps the folder with its trailing backslash.
        Do Until strChar = 92 Or strChar = 47
            j_index = j_index - 1
            strChar = Asc(Mid(s, j_index, 1))
        Loop
        ' For example, "C:\foils\naca.dxf" stops at the backslash after "foils", which gives
        ' "C:\foils\".
        Airfoil_Directory = Microsoft.VisualBasic.Left(s, j_index)
        Text = CommonDialog1Save.FileName
        ' Extent is the running hex handle written under group code 5; it starts at 40, so the
        ' first handle is "28".
        Extent = 40
        ' File number 1 is fixed, and Output mode replaces any existing file with the same name.
        FileOpen(1, Text, OpenMode.Output)
        PrintLine(1, " 0")
        PrintLine(1, "SECTION")
        PrintLine(1, " 2")
        PrintLine(1, "ENTITIES")
        ' The three format checks are independent, so any combination is written into the same
        ' ENTITIES section, and with none checked the section is empty.
        If ContinuousPolyLineFormat.Checked = True Then
            PrintLine(1, " 0")
            PrintLine(1, "POLYLINE")
            PrintLine(1, " 8")
            PrintLine(1, "0")
            PrintLine(1, " 62")
            PrintLine(1, " 0")
            PrintLine(1, " 6")
            PrintLine(1, "CONTINUOUS")
            PrintLine(1, " 66")
            PrintLine(1, " 1")
            PrintLine(1, " 70")
            PrintLine(1, " 8")
            ' One VERTEX is written per stored point, in stored order.
            For index As Integer = 1 To Foil_Data_Count(Airfoil)
                PrintLine(1, " 0")
                PrintLine(1, "VERTEX")
                PrintLine(1, " 8")
                PrintLine(1, "0")
                PrintLine(1, " 62")
                PrintLine(1, " 0")
                PrintLine(1, " 6")
                PrintLine(1, "CONTINUOUS")
                PrintLine(1, " 10")
                ' * NOTE:  The airfoil ranges from -0.5 to +0.5 in x, but
                ' * the DXF file gets confused
                ' * with a DXF file beginning at x = zero.  So I moved the image by 1/2 its
                ' * original size.
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_X(index, Airfoil) / Chord(Airfoil) + 0.5) + xl, 7))
                PrintLine(1, " 20")
                ' y is scaled but not shifted, so stored y 0.06 with Chord 1 and typed chord 200
                ' gives 12 plus the Y offset.
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_Y(index, Airfoil) / Chord(Airfoil)) + yl, 7))
                PrintLine(1, " 30")
                PrintLine(1, FormatNumber(zl, 7))
                PrintLine(1, " 70")
                PrintLine(1, " 32")
            Next index
            ' SEQEND ends the vertex list that the POLYLINE header announced with group 66 set to
            ' 1.
            PrintLine(1, " 0")
            PrintLine(1, "SEQEND")
            PrintLine(1, " 8")
            PrintLine(1, "0")
        End If
        ' This style gives the polyline and every vertex its own handle and places the polyline
        ' base point at the origin.
        If AcDb2dPolyLineFormat.Checked = True Then
            PrintLine(1, "  0")
            PrintLine(1, "POLYLINE")
            PrintLine(1, "  5")
            PrintLine(1, Hex(Extent))
            PrintLine(1, "100")
            PrintLine(1, "AcDbEntity")
            PrintLine(1, "  8")
            PrintLine(1, "0")
            PrintLine(1, "100")
            PrintLine(1, "AcDb2dPolyline")
            PrintLine(1, " 66")
            PrintLine(1, "     1")
            PrintLine(1, " 10")
            PrintLine(1, "0.0")
            PrintLine(1, " 20")
            PrintLine(1, "0.0")
            PrintLine(1, " 30")
            PrintLine(1, "0.0")
            ' Extent is incremented before each vertex is written, so the first vertex takes "29"
            ' after the polyline's "28".
            For index As Integer = 1 To Foil_Data_Count(Airfoil)
                Extent = Extent + 1
                PrintLine(1, "  0")
                PrintLine(1, "VERTEX")
                PrintLine(1, "  5")
                PrintLine(1, Hex(Extent))
                PrintLine(1, "100")
                PrintLine(1, "AcDbEntity")
                PrintLine(1, "  8")
                PrintLine(1, "0")
                PrintLine(1, "100")
                PrintLine(1, "AcDbVertex")
                PrintLine(1, "100")
                PrintLine(1, "AcDb2dVertex")
                PrintLine(1, " 10")
                ' * NOTE:  The airfoil ranges from -0.5 to +0.5 in x, but
                ' * the DXF file gets confused
                ' * with a DXF file beginning at x = zero.  So I moved the image by 1/2 its
                ' * original size.
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_X(index, Airfoil) / Chord(Airfoil) + 0.5) + xl, 7))
                PrintLine(1, " 20")
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_Y(index, Airfoil) / Chord(Airfoil)) + yl, 7))
                PrintLine(1, " 30")
                PrintLine(1, FormatNumber(zl, 7))
            Next index
            ' SEQEND takes the next handle after the last vertex.
            Extent = Extent + 1
            PrintLine(1, "  0")
            PrintLine(1, "SEQEND")
            PrintLine(1, "  5")
            PrintLine(1, Hex(Extent))
            PrintLine(1, "100")
            PrintLine(1, "AcDbEntity")
            PrintLine(1, "  8")
            PrintLine(1, "0")
        End If
        If LineFormat.Checked = True Then
            ' Each LINE joins point index to point index+1, so N points give N-1 lines, and fewer
            ' than two points give none.
            For index As Integer = 1 To Foil_Data_Count(Airfoil) - 1
                'There will be one less line than polyline segments since the writer makes an entire loop for
                'the airfoil using a polyline, but not a polyline when lines are used.
                PrintLine(1, "  0")
                PrintLine(1, "LINE")
                PrintLine(1, "  5")
                PrintLine(1, Hex(Extent))
                PrintLine(1, "100")
                PrintLine(1, "AcDbEntity")
                PrintLine(1, "  8")
                PrintLine(1, "0")
                PrintLine(1, "100")
                PrintLine(1, "AcDbLine")
                PrintLine(1, " 10")
                ' * NOTE:  The airfoil ranges from -0.5 to +0.5 in x, but
                ' * the DXF file gets confused
                ' * with a DXF file beginning at x = zero.  So I moved the image by 1/2 its
                ' * original size.
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_X(index, Airfoil) / Chord(Airfoil) + 0.5) + xl, 7))
                PrintLine(1, " 20")
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_Y(index, Airfoil) / Chord(Airfoil)) + yl, 7))
                PrintLine(1, " 30")
                PrintLine(1, FormatNumber(zl, 7))
                PrintLine(1, " 11")
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_X(index + 1, Airfoil) / Chord(Airfoil) + 0.5) + xl, 7))
                PrintLine(1, " 21")
                PrintLine(1, FormatNumber(chord_coordinates * (Air_Foil_Data_Y(index + 1, Airfoil) / Chord(Airfoil)) + yl, 7))
                PrintLine(1, " 31")
                PrintLine(1, FormatNumber(zl, 7))
                ' The handle is advanced after each line, so successive lines carry increasing
                ' handles.
                Extent = Extent + 1
            Next index
        End If
        PrintLine(1, "  0")
        PrintLine(1, "ENDSEC")
        PrintLine(1, "  0")
        PrintLine(1, "EOF")
        FileClose(1)
        ' This runs only after a successful write, so it records the updated Airfoil_Directory.
        Form1.SaveDirectoryInformation()
        Exit Sub
Err_Renamed: 
        FileClose(1)
        ' Only error numbers from 1 to 32000 produce the file-name message; other errors close the
        ' file without a message.
        Select Case Err.Number
            Case 1 To 32000
                MsgBox("The preliminary file name is created using the Airfoil title lines." & Chr(13) & Chr(10) & "One or more may contain characters which are invalid in a file name.")
        End Select
    End Sub
End Class
