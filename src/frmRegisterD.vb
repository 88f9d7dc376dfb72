' Dialog shown while a license registration is pending. It hides the register form, positions
' itself under the main form and shows the pending user and license type. The user must pick one
' of three options before Continue is enabled. Continue then either deletes the pending license
' file or opens one of two follow-up registration dialogs modally.
Imports VB = Microsoft.VisualBasic

Friend Class frmRegisterD

    Private InitialLoad As Boolean
	
	
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Const SW_SHOW As Short = 5

    Private Sub frmRegisterD_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitialLoad = True

        My.Forms.frmRegister.Hide()
        Top = My.Forms.Form1.Top + 20
        ' Centers horizontally on Form1, e.g. Form1 Left 100, Width 800, dialog Width 400 gives
        ' Left 300.
        Left = CInt(My.Forms.Form1.Left + (My.Forms.Form1.Width - Me.Width) / 2)
        lblLicensedUser.Text = PendingLicensedUser & " (Pending)"
        lblLicenseType.Text = PendingLicenseType & " (Pending)"

        Restart.Checked = False
        ReSend.Checked = False
        Continue_Renamed.Checked = False

        ContinueRegistration.Enabled = False


    End Sub

    Private Sub ContinueRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContinueRegistration.Click
        ' The option click handlers keep at most one option checked, so only one of these branches
        ' runs.
        If Restart.Checked Then
            Kill(Current_Directory & "PendingLicense.txt")
            LicensePending = False
            Me.Close()
        End If
        If Continue_Renamed.Checked Then
            Me.Close()
            My.Forms.Form1.Refresh()
            My.Forms.frmRegisterE.ShowDialog()
        End If

        If ReSend.Checked Then
            Me.Close()
            My.Forms.Form1.Refresh()
            My.Forms.frmRegisterC.ShowDialog()
        End If
    End Sub

    Private Sub CancelRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelRegistration.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged; each option handler forces its own box on and the
    ''' others off, acting as a radio group.
    ''' </summary>
    Private Sub ReSend_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReSend.Click
        Restart.Checked = False
        ReSend.Checked = True
        Continue_Renamed.Checked = False
        ContinueRegistration.Enabled = True
    End Sub

    Private Sub Restart_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Restart.Click
        ' The first Restart click after load is swallowed: it unchecks Restart, clears the flag
        ' and leaves Continue disabled.
        If InitialLoad Then
            Restart.Checked = False
            InitialLoad = False
        Else
            Restart.Checked = True
            ReSend.Checked = False
            Continue_Renamed.Checked = False
            ContinueRegistration.Enabled = True
        End If

    End Sub

    Private Sub Continue_Renamed_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Continue_Renamed.Click
        Restart.Checked = False
        ReSend.Checked = False
        Continue_Renamed.Checked = True
        ContinueRegistration.Enabled = True

    End Sub

End Class
