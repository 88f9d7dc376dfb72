' Saves the current airfoil's coordinates to text files, records the last-used folders, confirms
' program exit, and turns mouse actions on Big_Picture into smoothing-section selection or graph
' readouts. Each save handler calls Generic_Airfoil_Save first. That routine runs the dialog and
' stores the chosen path in Data_File and its folder in Airfoil_Directory. The handler then writes
' the file on file number 1 and calls SaveDirectoryInformation. The mouse handlers share
' SmoothFirst, SmoothLast and SmoothSelected. MouseMove sets the Cross cursor near a point,
' MouseDown starts a section at a point, a left-button drag moves SmoothLast, and MouseUp checks
' and orders the section; right clicks toggle the points inside it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Math

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the save dialog for the current airfoil and returns through the ByRef flag whether the
    ''' caller must stop. On success it leaves the chosen path in Data_File(Airfoil) and its folder
    ''' in Airfoil_Directory; callers write to that path.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
    Private Sub Generic_Airfoil_Save(ByRef Cancel_Button_Set As Boolean)
        ' Cleared first so the caller sees False unless the user cancels or an error occurs below.
        Cancel_Button_Set = False
        Dim Character_Code, Character_Position As Integer
        ' The proposed name comes from the airfoil's title line, so characters that are invalid in
        ' a file name raise an error, which the handler reports.
        Dim Default_File_Name As String = Header(Airfoil) + ".dat"
        CommonDialog1Save.FileName = Default_File_Name
        '
        On Error GoTo Err_Renamed
        '
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        CommonDialog1Save.Filter = "(*.dat) |*.dat| (*.cor) |*.cor| All Files (*.*)|*.*"
        ' Index 1 picks the first filter pair, the *.dat entry.
        CommonDialog1Save.FilterIndex = 1
        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        Dim File_Path As String
        ' Any result other than Cancel is taken as acceptance of the chosen name.
        If CommonDialog1Save.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Data_File(Airfoil) = CommonDialog1Save.FileName
            File_Path = Data_File(Airfoil)
            Character_Position = Len(File_Path)
            Character_Code = Asc(Mid(File_Path, Character_Position, 1))
            ' 92 is the backslash, 47 the slash. Walking back from the end leaves Airfoil_Directory holding the
            ' folder with its trailing separator, and SaveDirectoryInformation writes it as is.
            Do Until Character_Code = 92 Or Character_Code = 47
                Character_Position = Character_Position - 1
                Character_Code = Asc(Mid(File_Path, Character_Position, 1))
            Loop
            ' Example: for "C:\Foils\n0012.dat" the walk stops at position 9, so Airfoil_Directory
            ' becomes "C:\Foils\".
            Airfoil_Directory = Mid(File_Path, 1, Character_Position)
        Else
            Cancel_Button_Set = True
        End If
        Exit Sub
Err_Renamed:
        ' Any error counts as a cancel, so the calling handler never opens the file.
        Cancel_Button_Set = True
        Select Case Err.Number
            Case 1 To 32000
                MsgBox("The preliminary file name is created using the Airfoil title lines." & vbCrLf & "One or more may contain characters which are invalid in a file name.")
        End Select
        Exit Sub
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
    Public Sub mnuAirfoilSaveMixed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilSaveMixed.Click
        Dim Cancel_Set As Boolean
        '
        On Error GoTo Err_Renamed
        '
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        ' The picture box image is replaced with the clipboard image and the form repainted before
        ' the dialog appears.
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        Dim X_Value, Y_Value, Data_Text As String
        Dim Largest_Data_Item As Integer
        'Find LARGEST_DATA_ITEM
        Largest_Data_Item = 1
        ' X decreases from point 1 until the smallest-X point. Example: X = 0.5, 0.2, -0.5, -0.2,
        ' 0.5 stops the loop at index 3.
        Do While Air_Foil_Data_X(Largest_Data_Item + 1, Airfoil) < Air_Foil_Data_X(Largest_Data_Item, Airfoil)
            Largest_Data_Item = Largest_Data_Item + 1
        Loop
        Dim Upper_Surface_Data_Count As Integer
        Upper_Surface_Data_Count = Largest_Data_Item
        '
        Dim Number_Of_Items As Integer
        ' Both counts include the point found above, because it starts both written runs. With the
        ' 5 points above, the two counts are 3 and 3.
        Number_Of_Items = Foil_Data_Count(Airfoil) - Largest_Data_Item + 1
        ' The dialog comes after the counts are found; cancelling returns before any file is
        ' opened or truncated.
        Generic_Airfoil_Save(Cancel_Set)
        If Cancel_Set Then Exit Sub
        '
        FileOpen(1, Data_File(Airfoil), OpenMode.Output)
        PrintLine(1, Header(Airfoil))
        ' The two counts go on one line, separated into print zones by PrintLine.
        PrintLine(1, FormatNumber(Number_Of_Items, 0), FormatNumber(Upper_Surface_Data_Count, 0))
        PrintLine(1)
        ' The first run goes from the smallest-X point to the last stored point. After a blank
        ' line, the second run goes from that point back to point 1, so both runs start at the
        ' same point.
        For Counter As Integer = Upper_Surface_Data_Count To Foil_Data_Count(Airfoil)
            ' X is divided by the chord and shifted by 0.5, so a stored X of -50 with chord 100 is
            ' written as 0.0000000. Each value is right-aligned in a 12-character field.
            X_Value = FormatNumber(Air_Foil_Data_X(Counter, Airfoil) / Chord(Airfoil) + 0.5, 7)
            Data_Text = Space(12 - Len(X_Value)) + X_Value
            Y_Value = FormatNumber(Air_Foil_Data_Y(Counter, Airfoil) / Chord(Airfoil), 7)
            Data_Text = Data_Text + Space(12 - Len(Y_Value)) + Y_Value
            PrintLine(1, Data_Text)
        Next
        PrintLine(1)
        For Counter As Integer = Upper_Surface_Data_Count To 1 Step -1
            X_Value = FormatNumber(Air_Foil_Data_X(Counter, Airfoil) / Chord(Airfoil) + 0.5, 7)
            Data_Text = Space(12 - Len(X_Value)) + X_Value
            Y_Value = FormatNumber(Air_Foil_Data_Y(Counter, Airfoil) / Chord(Airfoil), 7)
            Data_Text = Data_Text + Space(12 - Len(Y_Value)) + Y_Value
            PrintLine(1, Data_Text)
        Next
        FileClose(1)
        ' The folder is recorded only after the file has been written and closed.
        SaveDirectoryInformation()
        Exit Sub
Err_Renamed:
        ' Closes the file on error so file number 1 is free for the next save.
        FileClose(1)
        MsgBox("The airfoil file could not be written." & vbCrLf & Err.Description)
        Exit Sub
    End Sub
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
    Public Sub mnuAirfoilSaveBottomFirst_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilSaveBottomFirst.Click
        Dim Cancel_Set As Boolean
        '
        On Error GoTo Err_Renamed
        '
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        Dim X_Value, Y_Value, Data_Text As String
        Generic_Airfoil_Save(Cancel_Set)
        If Cancel_Set Then Exit Sub
        '
        FileOpen(1, Data_File(Airfoil), OpenMode.Output)
        PrintLine(1, Header(Airfoil))
        For Counter As Integer = 1 To Foil_Data_Count(Airfoil)
            X_Value = FormatNumber(Air_Foil_Data_X(Counter, Airfoil) / Chord(Airfoil) + 0.5, 7)
            Data_Text = Space(12 - Len(X_Value)) + X_Value
            Y_Value = FormatNumber(Air_Foil_Data_Y(Counter, Airfoil) / Chord(Airfoil), 7)
            Data_Text = Data_Text + Space(12 - Len(Y_Value)) + Y_Value
            PrintLine(1, Data_Text)
        Next
        '
        FileClose(1)
        SaveDirectoryInformation()
        Exit Sub
Err_Renamed:
        FileClose(1)
        MsgBox("The airfoil file could not be written." & vbCrLf & Err.Description)
        Exit Sub
    End Sub
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
    Public Sub mnuAirfoilSaveTopFirst_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilSaveTopFirst.Click
        Dim Cancel_Set As Boolean
        '
        On Error GoTo Err_Renamed
        '
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        Dim X_Value, Y_Value, Data_Text As String
        Generic_Airfoil_Save(Cancel_Set)
        If Cancel_Set Then Exit Sub
        '
        FileOpen(1, Data_File(Airfoil), OpenMode.Output)
        PrintLine(1, Header(Airfoil))
        For Counter As Integer = Foil_Data_Count(Airfoil) To 1 Step -1
            X_Value = FormatNumber(Air_Foil_Data_X(Counter, Airfoil) / Chord(Airfoil) + 0.5, 7)
            Data_Text = Space(12 - Len(X_Value)) + X_Value
            Y_Value = FormatNumber(Air_Foil_Data_Y(Counter, Airfoil) / Chord(Airfoil), 7)
            Data_Text = Data_Text + Space(12 - Len(Y_Value)) + Y_Value
            PrintLine(1, Data_Text)
        Next
        FileClose(1)
        SaveDirectoryInformation()
        Exit Sub
Err_Renamed:
        FileClose(1)
        MsgBox("The airfoil file could not be written." & vbCrLf & Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' The export dialog is modal; the second Refresh repaints the form once it closes.
    ''' </summary>
    Public Sub mnuAirfoilSaveDXF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAirfoilSaveDXF.Click
        If Foil_Data_Count(Airfoil) = 0 Then Exit Sub
        Big_Picture.Image = My.Computer.Clipboard.GetImage
        Refresh()
        frmDXFSave.ShowDialog()
        Refresh()
    End Sub

    ''' <summary>
    ''' Writes the design, results and airfoil folders to FileNames.txt, one per line in that order.
    ''' Current_Directory must end with a separator because the file name is appended directly.
    ''' </summary>
    Public Sub SaveDirectoryInformation()
        '
        ' SAVE DIRECTORY INFORMATION IN CASE PROGRAM ENDS UNEXPECTEDLY.
        '
        FileOpen(1, Current_Directory + "FileNames.txt", OpenMode.Output)
        PrintLine(1, Design_Directory)
        PrintLine(1, Results_Directory)
        PrintLine(1, Airfoil_Directory)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' End stops the program at once, so the folders are written just before it.
    ''' </summary>
    Public Sub mnuFileEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileEnd.Click
        SaveDirectoryInformation()
        End
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
    Private Sub Form1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel_Entire_Form_Closure As Boolean = eventArgs.Cancel
        Dim Question_String As String
        Dim Message_Box_Flag As MsgBoxStyle
        Message_Box_Flag = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        Select Case eventArgs.CloseReason
            ' CloseReason.None is the lowest value, so any known reason asks about exiting the
            ' application, and only None asks about closing the form.
            Case Is > Windows.Forms.CloseReason.None
                Question_String = "Do you really want to exit the application?"
            Case Else
                Question_String = "Do you really want to close the form?"
        End Select
        '
        '
        If MsgBox(Question_String, Message_Box_Flag, Me.Text) = MsgBoxResult.No Then
            ' Setting Cancel keeps the form open; the value is written back to the event arguments
            ' below.
            Cancel_Entire_Form_Closure = True
        Else
            FileOpen(1, Current_Directory + "FileNames.txt", OpenMode.Output)
            PrintLine(1, Design_Directory)
            PrintLine(1, Results_Directory)
            PrintLine(1, Airfoil_Directory)
            FileClose(1)
            End
        End If
        eventArgs.Cancel = Cancel_Entire_Form_Closure
    End Sub

    Private Sub Big_Picture_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Big_Picture.MouseDown
        ' Integer division maps Left (&H100000) to 1, Right (&H200000) to 2 and Middle to 4. The
        ' modifier keys map the same way: Shift 1, Control 2, Alt 4.
        Dim Mouse_Button_Pressed As Integer = eventArgs.Button \ &H100000
        Dim Mouse_Shift_Control_Alt As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        ' Cleared on every event, so the velocity readout shows only when this event sets the flag
        ' again.
        DisplaySurfaceVelocityResults = False
        ' Nothing compares as zero for an Integer, so this exits when no button is pressed or no
        ' points are loaded.
        If Mouse_Button_Pressed = Nothing Or Foil_Data_Count(Airfoil) = Nothing Then Exit Sub
        ' A right click is used only for smoothing.
        If Mouse_Button_Pressed = 2 And mnuSmoothSelected = False Then Exit Sub
        On Error GoTo ERR_ROUTINE
        MouseX = eventArgs.X
        MouseY = eventArgs.Y

        Dim Mouse_Coordinate As Integer
        If mnuSmoothSelected = True Then
            '
            If Me.Cursor <> System.Windows.Forms.Cursors.Cross Then Exit Sub
            '
            If Mouse_Button_Pressed = 2 Then
                '
                ' PINTING AND HIGHLITING SMOOTHING SECTION
                '
                Dim Swap_Temp As Integer
                ' The ends are ordered so that the range test and the drawing loop below work
                ' whichever way the section was dragged.
                If SmoothFirst > SmoothLast Then
                    Swap_Temp = SmoothFirst
                    SmoothFirst = SmoothLast
                    SmoothLast = Swap_Temp
                End If
                Dim Disallowed_Point As Integer
                AirfoilCoordinateSelected(MouseX, MouseY, Mouse_Coordinate)
                ' Only points strictly between the two ends can be toggled; the ends stay
                ' selected.
                If Mouse_Coordinate <= SmoothFirst Or Mouse_Coordinate >= SmoothLast Then Exit Sub
                ' Disallow breaking the airfoil by selecting points that split the top surface from the bottom.
                Disallowed_Point = 2
                ' Stops at the first point whose X is not below the previous one; one step back is
                ' the smallest-X point. Example: X = 0.5, 0.2, -0.5, -0.2 gives point 3.
                Do While Air_Foil_Data_X(Disallowed_Point, Airfoil) < Air_Foil_Data_X(Disallowed_Point - 1, Airfoil)
                    Disallowed_Point = Disallowed_Point + 1
                Loop
                Disallowed_Point = Disallowed_Point - 1
                ' The smallest-X point joins the two surfaces and cannot be toggled off.
                If Mouse_Coordinate = Disallowed_Point Then Exit Sub
                If SmoothSelected(Mouse_Coordinate) = False Then
                    SmoothSelected(Mouse_Coordinate) = True
                Else
                    SmoothSelected(Mouse_Coordinate) = False
                End If
                ' Display redraws the whole picture, so the selected points and the section line
                ' are drawn again over it.
                Display()
                For Mouse_Coordinate = SmoothFirst To SmoothLast
                    If SmoothSelected(Mouse_Coordinate) = True Then
                        CoordinateDraw(Mouse_Coordinate)
                    End If
                Next
                SelectedLineDraw()
                Exit Sub
            End If
            ' Select new first point.
            For Mouse_Coordinate = 1 To Foil_Data_Count(Airfoil)
                SmoothSelected(Mouse_Coordinate) = False
            Next
            ' A zero start means no section yet. MouseMove tests this before it tracks a drag.
            SmoothFirst = Nothing
            SmoothLast = Nothing
            Display()
            AirfoilCoordinateSelected(MouseX, MouseY, Mouse_Coordinate)
            SmoothFirst = Mouse_Coordinate
            CoordinateDraw(Mouse_Coordinate)
            SmoothSelected(Mouse_Coordinate) = True
            Exit Sub
        End If
        If mnuGraphVelocity.Checked = True Or mnuGraphPressure2.Checked = True Then
            ' The readout area runs from 2.5% to 97.5% of the width and from 5% to 97.5% of the
            ' height. For a width of 800, X must lie in 20..780.
            X1Mouse = 0.025 * Big_Picture.Width
            X2Mouse = 0.975 * Big_Picture.Width
            Y1Mouse = 0.05 * Big_Picture.Height
            Y2Mouse = 0.975 * Big_Picture.Height
            If MouseX < X1Mouse Or MouseX > X2Mouse Then Exit Sub
            If MouseY < Y1Mouse Or MouseY > Y2Mouse Then Exit Sub
            DisplaySurfaceVelocityResults = True
            Display()
        End If
        '
        If mnuGraphGamma.Checked = True Or mnuGraphPressure.Checked = True Or mnuGraphBoundary.Checked = True Then
            '
            Dim Closest_Point As Integer
            '
            Display()
            ' Highlights the stored point nearest the click.
            AirfoilCoordinateSelected(MouseX, MouseY, Closest_Point)
            AirfoilCoordinateSelectedDraw(Closest_Point)
        End If
        Exit Sub
ERR_ROUTINE:
        ' Errors end the handler silently, leaving the display as it was.
        Exit Sub
    End Sub

    Private Sub Big_Picture_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Big_Picture.MouseMove
        Dim Mouse_Button_Pressed As Integer = eventArgs.Button \ &H100000
        Dim Mouse_Shift_Control_Alt As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        DisplaySurfaceVelocityResults = False
        If Foil_Data_Count(Airfoil) = Nothing Then Exit Sub
        On Error GoTo ERR_ROUTINE
        MouseX = eventArgs.X
        MouseY = eventArgs.Y
        '
        If mnuSmoothSelected = True And Mouse_Button_Pressed = 0 Then
            Dim Mouse_Coordinate As Integer
            Dim X_Temp, Y_Temp As Double
            For Mouse_Coordinate = 1 To Foil_Data_Count(Airfoil)
                ' Screen position is centre plus X scaled by Scale_Factor over the chord. Example:
                ' Center_X 400, X 25, Scale_Factor 600, chord 100 gives 550; Y is subtracted so up
                ' is positive.
                X_Temp = Center_X + Air_Foil_Data_X(Mouse_Coordinate, Airfoil) * Scale_Factor / Chord(Airfoil)
                Y_Temp = Center_Y - Air_Foil_Data_Y(Mouse_Coordinate, Airfoil) * Scale_Factor / Chord(Airfoil)
                If Abs(MouseX - X_Temp) < 5 And Abs(MouseY - Y_Temp) < 5 Then
                    Me.Cursor = System.Windows.Forms.Cursors.Cross
                    Exit Sub
                End If
                ' Reset on every point that misses, so the cursor ends as Default unless a later
                ' point matches and exits.
                Me.Cursor = System.Windows.Forms.Cursors.Default

            Next
        End If

        ' A left-button drag after a start point moves the section's far end to the first point
        ' within 5 pixels.
        If Mouse_Button_Pressed = 1 And mnuSmoothSelected = True And SmoothFirst <> Nothing Then
            If Me.Cursor <> System.Windows.Forms.Cursors.Cross Then Exit Sub
            '
            ' DRAW LINE FROM START POINT TO FINISH POINT FOR MOVING MOUSE SMOOTHING SECTION
            '
            Dim Mouse_Coordinate As Integer
            Dim X_Temp, Y_Temp As Double
            For Mouse_Coordinate = 1 To Foil_Data_Count(Airfoil)
                X_Temp = Center_X + Air_Foil_Data_X(Mouse_Coordinate, Airfoil) * Scale_Factor / Chord(Airfoil)
                Y_Temp = Center_Y - Air_Foil_Data_Y(Mouse_Coordinate, Airfoil) * Scale_Factor / Chord(Airfoil)
                If Abs(MouseX - X_Temp) < 5 And Abs(MouseY - Y_Temp) < 5 Then
                    SmoothLast = Mouse_Coordinate
                    Exit For
                End If
            Next
            ' When no point matched, the loop variable ends one past the count, and nothing is
            ' redrawn.
            If Mouse_Coordinate = Foil_Data_Count(Airfoil) + 1 Then Exit Sub
            Display()
            CoordinateDraw(SmoothFirst)
            SelectedLineDraw()
        End If
        ' Graph readouts follow only a drag outside smoothing mode.
        If Mouse_Button_Pressed = 0 Or mnuSmoothSelected = True Then Exit Sub
        '
        If mnuGraphVelocity.Checked = True Or mnuGraphPressure2.Checked = True Then
            ' Uses the same readout area as MouseDown, so a drag updates the velocity readout
            ' continuously.
            X1Mouse = 0.025 * Big_Picture.Width
            X2Mouse = 0.975 * Big_Picture.Width
            Y1Mouse = 0.05 * Big_Picture.Height
            Y2Mouse = 0.975 * Big_Picture.Height
            If MouseX < X1Mouse Or MouseX > X2Mouse Then Exit Sub
            If MouseY < Y1Mouse Or MouseY > Y2Mouse Then Exit Sub
            DisplaySurfaceVelocityResults = True
            Display()
        End If
        '
        If mnuGraphGamma.Checked = True Or mnuGraphPressure.Checked = True Or mnuGraphBoundary.Checked = True Then
            '
            Dim Closest_Point As Integer
            '
            Display()
            ' Re-highlights the nearest point as the drag moves.
            AirfoilCoordinateSelected(MouseX, MouseY, Closest_Point)
            AirfoilCoordinateSelectedDraw(Closest_Point)
        End If
        Exit Sub
ERR_ROUTINE:
        Exit Sub
    End Sub

    Private Sub Big_Picture_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Big_Picture.MouseUp
        Dim Mouse_Button_Pressed As Integer = eventArgs.Button \ &H100000
        Dim Mouse_Shift_Control_Alt As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        DisplaySurfaceVelocityResults = False
        ' Only a left-button release with points loaded does anything.
        If Mouse_Button_Pressed <> 1 Or Foil_Data_Count(Airfoil) = Nothing Then Exit Sub
        On Error GoTo ERR_ROUTINE
        MouseX = eventArgs.X
        MouseY = eventArgs.Y
        If mnuSmoothSelected = True And Mouse_Button_Pressed = 1 Then
            If Me.Cursor <> System.Windows.Forms.Cursors.Cross Then Exit Sub
            '
            ' CONTINUE DRAWING HIGHLITE LINE FOR SMOOTHING SECTION
            Dim Mouse_Coordinate, Disallowed_Point As Integer
            ' The release point becomes the section's far end, whatever MouseMove last set.
            AirfoilCoordinateSelected(MouseX, MouseY, Mouse_Coordinate)
            SmoothLast = Mouse_Coordinate
            Dim Swap_Temp As Integer
            ' Ends fewer than 2 indices apart give fewer than three points. For example, 10 and 11
            ' are rejected, and the selection is cleared.
            If Math.Abs(SmoothFirst - SmoothLast) < 2 Then
                MsgBox("The selected segment is too short." + vbCrLf + "It must contain at least three sets of coordinates.")
                For Mouse_Coordinate = 1 To Foil_Data_Count(Airfoil)
                    SmoothSelected(Mouse_Coordinate) = False
                Next
                SmoothFirst = Nothing
                SmoothLast = Nothing
                Display()
                Exit Sub
            End If
            If SmoothFirst > SmoothLast Then
                Swap_Temp = SmoothFirst
                SmoothFirst = SmoothLast
                SmoothLast = Swap_Temp
            End If
            ' Mouse_Coordinate still holds the release point, so the far end is drawn and marked.
            CoordinateDraw(Mouse_Coordinate)
            SmoothSelected(Mouse_Coordinate) = True
            Mouse_Coordinate = 2
            ' Finds the smallest-X point the same way as MouseDown. It is marked when it lies
            ' strictly inside the section, which keeps the section joined across both surfaces.
            Do While Air_Foil_Data_X(Mouse_Coordinate, Airfoil) < Air_Foil_Data_X(Mouse_Coordinate - 1, Airfoil)
                Mouse_Coordinate = Mouse_Coordinate + 1
            Loop
            Disallowed_Point = Mouse_Coordinate - 1
            If SmoothFirst < Disallowed_Point And SmoothLast > Disallowed_Point Then _
                    SmoothSelected(Disallowed_Point) = True
            For Mouse_Coordinate = SmoothFirst To SmoothLast
                If SmoothSelected(Mouse_Coordinate) = True Then
                    CoordinateDraw(Mouse_Coordinate)
                End If
            Next
            SelectedLineDraw()
            ' Once a valid section exists, option buttons 0, 3, 4 and 5 are enabled, and 1 and 2
            ' are disabled.
            OptionButton0.Enabled = True
            OptionButton1.Enabled = False
            OptionButton2.Enabled = False
            OptionButton3.Enabled = True
            OptionButton4.Enabled = True
            OptionButton5.Enabled = True
            Exit Sub
        End If
        ' Outside smoothing mode a release only redraws, which clears any highlight drawn during
        ' the drag.
        Display()
        Exit Sub
ERR_ROUTINE:
        Exit Sub
    End Sub

End Class
