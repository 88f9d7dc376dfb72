' Saves the current graph as an image file, with a suggested name built from the graph type
' checked on Form1 and the airfoil headers. After the user picks a path, it clears the clipboard,
' runs Redraw while mnuSaveImage is checked, and writes whatever image the clipboard then holds.
' The chosen format decides the encoder. The folder of the chosen path becomes Results_Directory
' for the next save.
Option Strict Off
Option Explicit On
Partial Public Class frmDisplay
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 

	Public Sub mnuSaveImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveImage.Click

        Dim temp_image As System.Drawing.Bitmap = Nothing

        ' Any failure ends the save with a message to the user.
        On Error GoTo ErrHandler
        Dim criteria As String
        criteria = ""

        Dim dialog_string As String
        Dim null_position As Integer
        Dim null_char As Integer
        Dim j As Integer

        ' Headers are joined with " & ", so two airfoils "A" and "B" give "A & B vs Alpha". If
        ' both this menu and the drag-polar menu are checked, both texts are appended in turn.
        If Form1.mnuGraphVsAlpha.Checked = True Then

            For j = 0 To Num_Airfoil - 1
                criteria = criteria & Header(j)
                ' The empty branch leaves out the separator after the last header.
                If j = Num_Airfoil - 1 Then
                Else
                    criteria = criteria & " & "
                End If
            Next j
            criteria = criteria & " vs Alpha"

        End If

        If Form1.mnuLiftVsDrag.Checked Then

            For j = 0 To Num_Airfoil - 1
                criteria = criteria & Header(j)
                If j = Num_Airfoil - 1 Then
                Else
                    criteria = criteria & " & "
                End If
            Next j
            criteria = criteria & " Drag Polar"
        End If

        If Form1.mnuGraphVelocityVsAirfoil.Checked Then
            ' Assignment replaces any text built above rather than appending to it.
            criteria = Header(Airfoil) & " Velocity vs Airfoil"
        End If

        CommonDialog1Save.FileName = criteria

        CommonDialog1Save.InitialDirectory = Airfoil_Directory
        CommonDialog1Save.Filter = "(*.jpg)|*.jpg| (*.bmp)|*.bmp| (*.gif)|*.gif"
        CommonDialog1Save.FilterIndex = 1

        ' This overrides the folder set just above, so the dialog opens where the last image was
        ' saved.
        CommonDialog1Save.InitialDirectory = Results_Directory

        Select Case CommonDialog1Save.ShowDialog()

            Case Windows.Forms.DialogResult.Cancel
            Case Else
                ' Clearing first means GetImage below returns only what Redraw places there, or
                ' Nothing, in which case Save raises an error that is reported by the handler.
                My.Computer.Clipboard.Clear()

                ' The flag is raised only for the Redraw call.
                mnuSaveImage.Checked = True

                Redraw()
                mnuSaveImage.Checked = False
                temp_image = My.Computer.Clipboard.GetImage()


                ' The full chosen path is stored for the current airfoil.
                Data_File(Airfoil) = CommonDialog1Save.FileName

                dialog_string = Data_File(Airfoil)
                null_position = Len(dialog_string)
                null_char = Asc(Mid(dialog_string, null_position, 1))

                ' Scans back to the last backslash or slash (code 92 or 47), so "C:\Res\a.jpg" leaves
                ' "C:\Res\" with its trailing separator as the next save folder. A name with no
                ' separator raises an error and nothing is saved.
                Do Until null_char = 92 Or null_char = 47
                    null_position = null_position - 1
                    null_char = Asc(Mid(dialog_string, null_position, 1))
                Loop

                Results_Directory = Mid(dialog_string, 1, null_position)
                criteria = CommonDialog1Save.FileName
                ' Indexes 1 to 3 follow the filter order jpg, bmp, gif.
                If CommonDialog1Save.FilterIndex = 1 Then
                    temp_image.Save(criteria, System.Drawing.Imaging.ImageFormat.Jpeg)
                ElseIf CommonDialog1Save.FilterIndex = 2 Then
                    temp_image.Save(criteria, System.Drawing.Imaging.ImageFormat.Bmp)
                ElseIf CommonDialog1Save.FilterIndex = 3 Then
                    temp_image.Save(criteria, System.Drawing.Imaging.ImageFormat.Gif)
                End If
                ' Clears the clipboard again so the captured graph is not left there.
                My.Computer.Clipboard.Clear()

        End Select

        If temp_image IsNot Nothing Then temp_image.Dispose()
        Exit Sub

ErrHandler:
        ' Both exits dispose the captured bitmap.
        If temp_image IsNot Nothing Then temp_image.Dispose()
        MsgBox("The image could not be saved: " & Err.Description, MsgBoxStyle.Exclamation)

    End Sub

End Class
