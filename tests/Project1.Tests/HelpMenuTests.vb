Option Strict Off
Option Explicit On

<Collection("Program")>
Public Class HelpMenuTests
	''' <summary>
	''' Runs Work with a stand-in desktop opener (xdg-open) first on PATH that only notes what it is
	''' handed, so no page or mail program opens and nothing reaches the network.
	''' </summary>
	Private Function HandedToOpener(ByVal Work As Action) As String()
		' Each call gets its own folder named from a fresh GUID, so lines logged by earlier calls
		' never mix into this call's result.
		Dim Folder = Path.Combine(Path.GetTempPath(), "Opener" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(Folder)
		Dim Log = Path.Combine(Folder, "opened.txt")
		' The script appends its first argument as one line of the log, so the returned array
		' holds one entry per opener call, in call order.
		File.WriteAllText(Path.Combine(Folder, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & Log & "'" & vbLf)
		' The script has to be executable to be found and run by name. WaitForExit makes sure the
		' mode is set before Work starts anything.
		Process.Start("chmod", "+x " & Path.Combine(Folder, "xdg-open")).WaitForExit()
		Dim OldPath = Environment.GetEnvironmentVariable("PATH")
		' Putting the folder ahead of the old value, joined with ':', makes this xdg-open the
		' first one found by processes started during Work.
		Environment.SetEnvironmentVariable("PATH", Folder & ":" & OldPath)
		Try
			Work()
			' The opener may run after Work returns, so this waits for the log, within the limit
			' given to Driver.WaitFor. If no log ever appears, ReadAllLines throws and the test
			' fails.
			Driver.WaitFor(Function() File.Exists(Log), 10)
		Finally
			' Restoring PATH in Finally keeps a failing Work from leaving the folder on the path
			' for later tests.
			Environment.SetEnvironmentVariable("PATH", OldPath)
		End Try
		Return File.ReadAllLines(Log)
	End Function

	<Fact>
	Public Sub AboutShowsTheLicenceTheProgramHolds()
		Driver.Start()
		Dim Shown As String = Nothing
		' The handler is registered before the click. It reads the labels and then presses OK, so
		' the dialog closes and Run can return.
		Driver.OnForm("frmAbout", Sub(f)
			Dim About = DirectCast(f, frmAbout)
			Shown = About.lblVersion.Text & "|" & About.lblLicensedUser.Text & "|" & About.lblLicenseType.Text & "|" & About.lblLicenseNumber.Text
			About.cmdOK.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuAbout.PerformClick())
		Assert.Equal("Version " & AeroFoilVersion & "|Unregistered Demonstration Copy|Unregistered|" & LicenseNumber, Shown)
		' The number must be seven groups of upper-case hex digits joined by six hyphens.
		Assert.Matches("^[0-9A-F]+(-[0-9A-F]+){6}$", LicenseNumber)
	End Sub

	<Fact>
	Public Sub HelpAndContactUsHandTheirPageAndMailToTheOpener()
		Driver.Start()
		' The help page has to exist for the Help item to hand it on.
		File.WriteAllText("C:\AeroFoilData\Help\Help.htm", "<html></html>")
		Dim Page = HandedToOpener(Sub() Driver.Run(Sub() Driver.MainForm.mnuHelp.PerformClick()))
		' The opener receives Driver.Folder, a '/', and then the Windows-style path unchanged,
		' exactly once.
		Assert.Equal({Driver.Folder & "/C:\AeroFoilData\Help\Help.htm"}, Page)

		' Single also checks that the support item calls the opener exactly once.
		Dim Mail = HandedToOpener(Sub() Driver.Run(Sub() Driver.MainForm.mnuTechSupport.PerformClick())).Single()
		Assert.StartsWith("mailto:support@vendor.example?subject=", Mail)
		Assert.Contains(Uri.EscapeDataString("Serial Number: " & LicenseNumber), Mail)
	End Sub

	<Fact>
	Public Sub RegisterWizardTakesANewLicenceToEMailAndRefusesAMadeUpCode()
		Driver.Start()
		LicensePending = False ' as in a fresh program; an earlier test may have left one pending
		Dim Pages As New List(Of String)
		Driver.OnForm("frmRegister", Sub(f) DirectCast(f, frmRegister).ContinueRegistration.PerformClick())
		Driver.OnForm("frmRegisterA", Sub(f)
			Dim A = DirectCast(f, frmRegisterA)
			Pages.Add("A " & A.lblLicensedUser.Text & "|" & A.lblLicenseType.Text)
			' Choosing full registration before continuing is what leads to page C and to " Full"
			' in the URL checked below.
			A.FullRegistration.PerformClick()
			A.ContinueRegistration.PerformClick()
		End Sub)
		Driver.OnForm("frmRegisterC", Sub(f)
			Dim C = DirectCast(f, frmRegisterC)
			Pages.Add("C")
			' There are three attempts. The first has no licence name and gets the name message.
			' The second has an address the form refuses and gets the e-mail message. Only the
			' third is complete.
			C.EMailAddress.Text = "pilot@example.com"
			C.EMailRegistration.PerformClick()
			C.NewLicenseName.Text = "Joe Bloggs"
			C.EMailAddress.Text = "pilot@example"
			C.EMailRegistration.PerformClick()
			C.EMailAddress.Text = "pilot@example.com"
			C.EMailRegistration.PerformClick()
		End Sub)
		' Single shows that only the complete third attempt reached the opener.
		Dim Page = HandedToOpener(Sub() Driver.Run(Sub() Driver.MainForm.mnuRegister.PerformClick())).Single()
		Assert.Equal({"A Unregistered Demonstration Copy|Unregistered", "C"}, Pages)
		Assert.Contains("There is insufficient information given for the License name." & vbCrLf & "Please enter another name.", Driver.Messages)
		Assert.Contains("Please enter a valid e-mail address.", Driver.Messages)
		Assert.StartsWith("http://registration.example/RegisterEmail.php?Address=Register4&EMail=pilot@example.com&License=License Name: Joe Bloggs  Full", Page)
		Assert.Contains("License Name: Joe Bloggs", File.ReadAllText("C:\AeroFoilData\PendingLicense.txt"))

		' The next start finds the pending licence, so Register goes to the code page.
		LicensePending = False
		' NewFolder:=False keeps the files of the first start, so PendingLicense.txt is found.
		Driver.Start(NewFolder:=False)
		Driver.OnForm("frmRegister", Sub(f)
			Pages.Add(DirectCast(f, frmRegister).lblLicenseType.Text)
			DirectCast(f, frmRegister).ContinueRegistration.PerformClick()
		End Sub)
		Driver.OnForm("frmRegisterD", Sub(f)
			Dim D = DirectCast(f, frmRegisterD)
			Pages.Add("D")
			D.Continue_Renamed.PerformClick()
			D.ContinueRegistration.PerformClick()
		End Sub)
		Driver.OnForm("frmRegisterE", Sub(f)
			DirectCast(f, frmRegisterE).RegistrationEntry.Text = "1A2B-3C4D-5E6F-7A8B"
			DirectCast(f, frmRegisterE).ContinueRegistration.PerformClick()
		End Sub)
		Driver.Run(Sub() Driver.MainForm.mnuRegister.PerformClick())
		' Skip(2) drops the first run's entries. The frmRegisterE handler adds nothing, so exactly
		' two entries follow.
		Assert.Equal({"Unregistered (Pending Full)", "D"}, Pages.Skip(2))
		Assert.Contains("The registration number is incorrect", Driver.Messages)
		' A refused code leaves the copy unregistered: the type stays Unregistered, the flag stays
		' off, License.txt gets an empty Registration line, and Register stays available.
		Assert.Equal("Unregistered", LicenseType)
		Assert.False(FullRegistrationFlag)
		Assert.Contains("Registration: " & vbCrLf, File.ReadAllText("C:\AeroFoilData\License.txt"))
		Assert.True(Driver.Read(Function() Driver.MainForm.mnuRegister.Available))
		' Disposed while their owners live: under Mono a dialog left to the finalizer throws at exit.
		Driver.Run(Sub()
			' Assigning Nothing to a My.Forms default instance disposes that form.
			With Global.Project1.My.MyProject.Forms
				.frmRegisterC = Nothing
				.frmRegisterE = Nothing
			End With
		End Sub)
	End Sub
End Class
