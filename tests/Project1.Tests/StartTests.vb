Option Strict Off
Option Explicit On

<Collection("Program")>
Public Class StartTests
	<Fact>
	Public Sub FirstAndSecondStartRunTheLicenceCheck()
		' The first start in a fresh folder reports the licence file as not found and creates it.
		Driver.Start()
		Assert.True(Driver.MainForm.Visible)
		Assert.True(File.Exists("C:\AeroFoilData\License.txt"))
		Assert.Contains(Driver.Messages, Function(M) M.Contains("not found"))
		Assert.Null(Driver.MainForm.Big_Picture.Image)

		' The second start reads that file as a trial copy that allows opening but not saving or
		' printing.
		Driver.Start(NewFolder:=False)
		Assert.Equal("Unregistered", LicenseType)
		Assert.False(Expired_Flag)
		Assert.Contains(Driver.Messages, Function(M) M.Contains("will expire after"))
		Assert.True(Driver.MainForm.mnuFileOpen.Enabled)
		Assert.False(Driver.MainForm.mnuSaveMidLevel.Enabled)
		Assert.False(Driver.MainForm.mnuPrint.Enabled)
	End Sub
End Class
