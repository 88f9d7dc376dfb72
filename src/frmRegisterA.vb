' Lets the user pick one of four license levels before continuing with registration. Each level's
' Click handler shows a description, records the choice in the module-level PendingLicenseType and
' enables Continue only when the choice would change anything. Continue closes this form and opens
' frmRegisterC modally. Cancel just clears and closes. PendingLicenseType is never reset here, so
' the last choice outlives the form.
Option Strict Off
Option Explicit On
Friend Class frmRegisterA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the form 20 pixels below Form1's top and centres it horizontally over Form1. It also
    ''' hides frmRegister and starts with no level chosen, so Continue stays disabled until a level
    ''' is clicked.
    ''' </summary>
    Private Sub frmRegisterA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Top = Form1.Top + 20
        ' Centring example: Form1.Width 800 and Width 400 give Left = Form1.Left + 200. With
        ' Option Strict Off, the Double from "/" is converted to Integer implicitly.
        Left = Form1.Left + (Form1.Width - Width) / 2


        frmRegister.Hide()
        RegisteredRegistration.Checked = False
        LimitedRegistration.Checked = False
        StudentRegistration.Checked = False
        FullRegistration.Checked = False
        TypeDescription.Text = ""
        ContinueRegistration.Enabled = False
    End Sub

    Private Sub CancelRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelRegistration.Click
        ' Any runtime error jumps to ErrHandler, which is empty, so the sub ends silently with the
        ' remaining steps skipped.
        On Error GoTo ErrHandler
        RegisteredRegistration.Checked = False
        LimitedRegistration.Checked = False
        StudentRegistration.Checked = False
        FullRegistration.Checked = False
        TypeDescription.Text = ""
        Me.Close()
ErrHandler:

    End Sub

    ''' <summary>
    ''' Unchecks the options but leaves TypeDescription and PendingLicenseType untouched, so the
    ''' chosen level is still recorded once this form has closed.
    ''' </summary>
    Private Sub ContinueRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContinueRegistration.Click
        On Error GoTo ErrHandler
        RegisteredRegistration.Checked = False
        LimitedRegistration.Checked = False
        StudentRegistration.Checked = False
        FullRegistration.Checked = False
        Me.Close()
        ' Form1 is repainted after this form closes and before the modal frmRegisterC dialog
        ' blocks further input.
        Form1.Refresh()
        frmRegisterC.ShowDialog()

ErrHandler:

    End Sub

    ''' <summary>
    ''' Runs on Click rather than on a checked-state change.
    ''' </summary>
    Private Sub RegisteredRegistration_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RegisteredRegistration.Click
        On Error GoTo ErrHandler
        TypeDescription.Text = "As a REGISTERED copy of AeroFoil, all of the calculations and displays will be available and the single-user license will not expire.  It will not be possible to save or print any results.  Registered users of AeroFoil will be notified of developments and improvements to the program.  Limited technical support will be available via e-mail.  At any time, the REGISTERED user may upgrade to a higher level."
        Project1.PendingLicenseType = "Registered"
        ' Continue is enabled only when the choice differs from the current LicenseType or the
        ' license has expired. Example: with LicenseType "Limited" and Expired_Flag False,
        ' clicking Limited disables Continue and clicking Full enables it. If Expired_Flag is
        ' True, even re-choosing "Limited" enables it.
        If PendingLicenseType = LicenseType And Expired_Flag = False Then
            ContinueRegistration.Enabled = False
        Else
            ContinueRegistration.Enabled = True
        End If
ErrHandler:

    End Sub

    Private Sub LimitedRegistration_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LimitedRegistration.Click
        On Error GoTo ErrHandler
        TypeDescription.Text = "With LIMITED registration of AeroFoil, all of the analysis features will be available and the single-user license will not expire.  The creation of new airfoils is unavailable.  Users of AeroFoil will be notified of developments and improvements to the program.  Technical support will be available via e-mail.  At any time, the LIMITED user may upgrade to full registration."
        ' The same pending-type update and enable check as the Registered handler, using the value
        ' "Limited".
        Project1.PendingLicenseType = "Limited"
        If PendingLicenseType = LicenseType And Expired_Flag = False Then
            ContinueRegistration.Enabled = False
        Else
            ContinueRegistration.Enabled = True
        End If
ErrHandler:

    End Sub

    Private Sub StudentRegistration_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StudentRegistration.Click
        On Error GoTo ErrHandler

        TypeDescription.Text = "The STUDENT version of AeroFoil is available only to a user who registers via e-mail from a valid educational mail address.  The single-user license will expire after one year.  Until that time, all of the features are available.  Users of AeroFoil will be notified of developments and improvements to the program.  Unlimited technical support will be available via e-mail.  At any time, the STUDENT user may upgrade to full registration."
        ' The same check with "Student"; here the description states that the license expires
        ' after one year.
        Project1.PendingLicenseType = "Student"
        If PendingLicenseType = LicenseType And Expired_Flag = False Then
            ContinueRegistration.Enabled = False
        Else
            ContinueRegistration.Enabled = True
        End If
ErrHandler:

    End Sub

    Private Sub FullRegistration_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FullRegistration.Click
        On Error GoTo ErrHandler
        TypeDescription.Text = "All features and options of AeroFoil are available and the single-user license will not expire.   Users of AeroFoil will be notified of developments and improvements to the program.  Unlimited technical support will be available via e-mail."
        ' The same check with "Full", the level whose description lists every feature.
        Project1.PendingLicenseType = "Full"
        If PendingLicenseType = LicenseType And Expired_Flag = False Then
            ContinueRegistration.Enabled = False
        Else
            ContinueRegistration.Enabled = True
        End If
ErrHandler:

    End Sub
End Class
