Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Management

Friend Class frmRegisterC
    Inherits System.Windows.Forms.Form

    Const SW_SHOW As Short = 5
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    Private Sub CancelRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelRegistration.Click
        On Error GoTo ErrH
        PendingLicensedUser = ""
        PendingLicenseNumber = ""
        PendingLicenseType = ""
        Kill(Current_Directory & "PendingLicense.txt")
ErrH:
        Me.Close()
    End Sub
    Private Sub frmRegisterC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Top = Form1.Top + 20
        Me.Left = (Form1.Left + ((Form1.Width - Me.Width) / 2))

        frmRegisterA.Hide()
        lblLicensedUser.Text = LicensedUser
        If LicensePending Then NewLicenseName.Text = PendingLicensedUser Else NewLicenseName.Text = ""
        lblPendingType.Text = PendingLicenseType
        lblLicenseType.Text = LicenseType
    End Sub
    Private Sub EMailRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EMailRegistration.Click
        Dim UpgradeType As String
        Dim Registration As String
        Dim EmailOK As Boolean
        Dim EMail As String
        Dim Result As Integer
        On Error GoTo ErrH

        ' perform a rough check of the EMail address to see if it sounds like
        ' a valid EMail address.
        '
        Result = Form1.SoundsLike(NewLicenseName.Text)
        EMail = EMailAddress.Text
        EmailOK = System.Text.RegularExpressions.Regex.Match(EMail, "^(?("")("".+?""@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Success
        If Not EmailOK Then
            MsgBox("Please enter a valid e-mail address.")
            Return
        End If
        If Result < 400 Or Len(NewLicenseName.Text) < 6 Then
            MsgBox("There is insufficient information given for the License name." & VB.Chr(13) & VB.Chr(10) & "Please enter another name.")
            NewLicenseName.Focus()
            Exit Sub
        End If

        GenerateLicense()


        EMailRegistration.Enabled = True
        LicensePending = True
        UpgradeType = "Register"
        If LicenseType = "Unregistered" Then
            If PendingLicenseType = "Registered" Then
                UpgradeType = UpgradeType & "1"
            Else
                If PendingLicenseType = "Limited" Then
                    UpgradeType = UpgradeType & "2"
                Else
                    If PendingLicenseType = "Student" Then
                        UpgradeType = UpgradeType & "3"
                    Else
                        UpgradeType = UpgradeType & "4"
                    End If
                End If
            End If
        Else
            If LicenseType = "Registered" Then
                If PendingLicenseType = "Limited" Then
                    UpgradeType = UpgradeType & "1-2"
                Else
                    If PendingLicenseType = "Student" Then
                        UpgradeType = UpgradeType & "1-3"
                    Else
                        UpgradeType = UpgradeType & "1-4"
                    End If
                End If
            Else
                If LicenseType = "Limited" Then
                    UpgradeType = UpgradeType & "2-4"
                Else
                    If LicenseType = "Student" Then
                        If PendingLicenseType = "Limited" Then
                            UpgradeType = UpgradeType & "3-2"
                        Else
                            UpgradeType = UpgradeType & "3-4"
                        End If
                    End If
                End If
            End If
        End If
        Registration = "License Name: " & PendingLicensedUser & "  " & PendingLicenseType & "    Serial Number: " & PendingLicenseNumber
        Registration = "Address=" & UpgradeType & "&EMail=" & EMail & "&License=" & Registration
        Routines.ShellExecute(0, vbNullString, "http://registration.example/RegisterEmail.php?" & Registration, vbNullString, vbNullString, SW_SHOW)
        Me.Close()
        Exit Sub
ErrH:
    End Sub
    Private Sub GenerateLicense()
        Dim LicType As Integer
        Dim VSN As String
        Dim filtered As String
        Dim Version As Integer
        Dim LicName As Integer
        Dim CD As String
        Dim dt, tm As Integer
        Dim disk As ManagementObject

        VSN = String.Empty
        CD = IO.Path.GetPathRoot("C:")
        CD = Replace(CD, "\", String.Empty)
        On Error GoTo ErrorHandler
        PendingLicensedUser = NewLicenseName.Text
        LicName = Form1.SoundsLike(PendingLicensedUser)
        Version = Form1.SoundsLike(AeroFoilVersion)
        LicType = Form1.SoundsLike(PendingLicenseType)

        Dim Searcher As New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")

        'get volume serial

        Using search As New ManagementObjectSearcher("SELECT VolumeSerialNumber FROM Win32_LogicalDisk Where Name = '" & CD & "'")
            Using results As ManagementObjectCollection = search.Get
                For Each disk In results
                    VSN = CType(disk("VolumeSerialNumber"), String)
                    Exit For
                Next
            End Using
        End Using
        filtered = CType(Form1.SoundsLike(VSN), String)

        If filtered = 0 Then
            LicenseMessage = "You are attempting to install this program on a non-standard" & VB.Chr(13) & VB.Chr(10) &
                    "storage device.  The most likely cause of this is installation" & VB.Chr(13) & VB.Chr(10) &
                    "on a removable memory card.  This operation is not currently" & VB.Chr(13) & VB.Chr(10) &
                    "allowed.  Please contact support@registration.example for" & VB.Chr(13) & VB.Chr(10) &
                    "additional details."
            Expired_Flag = True
            Exit Sub
        End If
        dt = CInt(Today.ToOADate)
        tm = CInt(TimeOfDay.ToOADate * 100000)
        PendingLicenseNumber = CStr(Hex(Version)) & "-" & CStr(Hex(filtered)) & "-" & CStr(Hex(dt)) & "-" & CStr(Hex(tm)) & "-" & CStr(Hex(LicName)) & "-" & CStr(Hex(LicType))
        PendingLicenseNumber = PendingLicenseNumber & "-" & Hex(Form1.SoundsLike(PendingLicenseNumber))
        FileOpen(1, Current_Directory & "PendingLicense.txt", OpenMode.Output)
        PrintLine(1, "Do not edit this file.  It contains your license information for the AeroFoil Program.")
        PrintLine(1)
        PrintLine(1, "License Name: " & PendingLicensedUser)
        PrintLine(1, "Serial Number: " & PendingLicenseNumber)
        PrintLine(1, "Registration: ")
        PrintLine(1)
        FileClose(1)
ErrorHandler:

    End Sub
End Class
